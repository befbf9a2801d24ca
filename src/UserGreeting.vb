' Decides whether the greeting is done by comparing the text of UserGreeting.done in the startup
' folder with a code that GetSecret derives from fixed values. SampleIsGood checks both the form's
' input and the file, so both must equal that one code, and changing any value in GetSecret makes
' existing flag files fail.
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Module UserGreeting
    Public Function IsUserGreetingDone() As Boolean
        '' проверяем наличие файла-флага
        Dim pathFile As String = IO.Path.Combine(Application.StartupPath, "UserGreeting.done")

        '' Если файл не существует
        If Not File.Exists(pathFile) Then
            Return False
        Else
            ' Если файл существует, проверяем его содержимое, сравнивая с секретом 'ну типа того'
            Dim content As String = File.ReadAllText(pathFile, Encoding.UTF8)
            Return SampleIsGood(content)
        End If
    End Function

    Public Function SampleIsGood(sample As String) As Boolean
        If String.IsNullOrEmpty(sample) Then
            Return False
        End If
        Return sample = GetSecret()
    End Function

    Public Function GetSecret() As String
        Dim dateStr = "(2025-11-06)"
        Dim verStr = 5
        Dim connectorStr = "wotreplaysreader"
        Dim secretStr = String.Format("4dQ:Tch'kx@ZSU9{0}^]*L0Ylord1xEk`Pih/Ha7E?{1}G42>NuQ2lx3joMg4xo{2}^Z^=`m[sRw""Fa.a=,LT}}+k/X0$DW>S!);wrxS1?{{($^",
                                      dateStr,
                                      verStr,
                                      connectorStr
                                      )

        Using md5Hasher = MD5.Create()
            Dim inputBytes = Encoding.UTF8.GetBytes(secretStr)
            Dim hashBytes = md5Hasher.ComputeHash(inputBytes)
            ' BitConverter gives dash-separated uppercase hex pairs, so lowering and removing the
            ' dashes yields 32 lowercase hex characters, which is the form SampleIsGood compares.
            Dim md5Secret = Replace(BitConverter.ToString(hashBytes).ToLowerInvariant, "-", "")
            Return md5Secret
        End Using
    End Function


End Module
