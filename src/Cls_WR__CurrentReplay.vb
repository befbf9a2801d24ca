''' <summary>
''' Holds the state of one parsed replay: one object per replay section, a list of JSON strings,
''' common tags and a parser error log grouped by method name. It also manages the replay file's
''' extension in three steps. SetReplayFileExtention records the extension the file actually has.
''' CorrectReplayFileExtention picks the expected extension from the client version.
''' CorrectFileExtentionIfNeed renames the file on disk when FileOnHdd reports that the two differ.
''' </summary>
Public Class Cls_WR__CurrentReplay

    Public Property Arena As New Cls_WR_Arena
    Public Property Author As New Cls_WR_Author
    Public Property BinaryPart As New Cls_WR_BinaryPart
    Public Property ClientVersion As New Cls_WR_ClientVersion
    Public Property CommonTags As New Dictionary(Of String, String)
    Public Property FileOnHdd As New Cls_WR_FileOnHdd
    Public Property JsonStrings As New List(Of String)
    Public Property Matrix As New Cls_WR_Matrixs
    Public Property MigrateStatus As New Cls_WR_MigrateStatus
    Public Property RollResult As New Cls_WR_RollResult
    Public Property UI_Prefs As New Cls_WR_UI_Prefs

    Public Property MiniReplay As New Cls_Mini_OneReplay
    Public Property EnrichErrors As List(Of String) = New List(Of String)
    Public UseEuropeDictionaries As Boolean = False
    Public ParserErrors As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' Messages are grouped under the method name. The list for a name is created the first time
    ''' that name is logged, and later messages are appended to it in call order.
    ''' </summary>
    Public Sub AddError(MethodName As String, ErrorText As String)
        If ThisReplay.ParserErrors.ContainsKey(MethodName) = False Then
            ThisReplay.ParserErrors.Add(MethodName, New List(Of String))
        End If
        ThisReplay.ParserErrors.Item(MethodName).Add(ErrorText)
    End Sub

    ''' <summary>
    ''' A key only exists once at least one message has been added under it, so any key means there
    ''' is an error.
    ''' </summary>
    Public Function HasErrors() As Boolean
        Return ParserErrors.Keys.Count > 0
    End Function

    ''' <summary>
    ''' Builds one header line per method name, followed by that method's messages, each on its own
    ''' line indented by a tab. Method names come out in the dictionary's enumeration order.
    ''' </summary>
    Public Function GetErrorsText() As String
        Dim sbText As New Text.StringBuilder
        For i As Integer = 0 To ParserErrors.Keys.Count - 1
            Dim mName As String = ParserErrors.Keys(i)
            sbText.AppendLine(String.Format("Метод ""{0}"":", mName))
            For j As Integer = 0 To ParserErrors(mName).Count - 1
                sbText.AppendLine(String.Format("{0}{1}", vbTab, ParserErrors(mName).Item(j)))
            Next
        Next
        Return sbText.ToString
    End Function

    ' задание расширения исходного файла
    Public Sub SetReplayFileExtention(FilePath As String)
        ' The extension is lower-cased so that it compares evenly with the lower-case values set
        ' in CorrectReplayFileExtention.
        FileOnHdd.РасширениеРеплея = LCase(IO.Path.GetExtension(FilePath))
    End Sub

    ' задание расширения файла для конкретной версии игры
    Public Sub CorrectReplayFileExtention()
        ' The game name is compared in lower case, so any casing matches. For that game, a
        ' LongDigits value below 1350000000000000 gives ".wotreplay", and that value or anything
        ' larger gives ".mtreplay". Every other game name gets ".wotreplay".
        If LCase(ClientVersion.GameName) = "мир танков" Then
            Select Case ClientVersion.LongDigits
                Case < 1350000000000000
                    FileOnHdd.КорректноеРасширениеРеплея = ".wotreplay"
                Case Else
                    FileOnHdd.КорректноеРасширениеРеплея = ".mtreplay"
            End Select
        Else
            FileOnHdd.КорректноеРасширениеРеплея = ".wotreplay"
        End If
    End Sub

    ' переименование файла при необходимости
    Public Function CorrectFileExtentionIfNeed() As Boolean
        If FileOnHdd.NeedCorrectExtention = False Then Return False

        Dim NewFileName As String = FileOnHdd.NewNameWithCorrectExtention
        Dim FullFilePath As String = IO.Path.Combine(FileOnHdd.FilePath, NewFileName)

        Try
            ' Any failure of the move, such as a missing file or an existing target, is caught and
            ' reported as False. In that case Adress and the recorded extension are left
            ' unchanged.
            IO.File.Move(FileOnHdd.Adress, FullFilePath)
            FileOnHdd.Adress = FullFilePath
            ' The recorded extension is taken again from the new path, so after a successful
            ' rename it matches the file on disk.
            SetReplayFileExtention(FullFilePath)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
