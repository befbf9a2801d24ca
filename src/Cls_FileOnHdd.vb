''' <summary>
''' Holds the state of one file found on disk: its name, path and date, target names for renaming or
''' re-sorting, replay flags, block counts and texts, length and checksum text. The only logic is in
''' two methods. NeedCorrectExtention compares the detected extension with the correct one, and
''' NewNameWithCorrectExtention builds the renamed file name.
''' </summary>
Public Class Cls_WR_FileOnHdd
    Public Property ReadMode As String = ""
    Public Property Adress As String = ""



    Public Property FileName() As String = ""
    Public Property FilePath() As String = ""
    Public Property FileDate As Date

    Public Property FileNameForRename As String = ""
    Public Property FilePathForResort As String = ""

    Public Property JsonPart As String = ""

    Public Property ЭтотФайл_Реплей As Boolean = False
    Public Property РасширениеРеплея As String = ""

    Public Property КорректноеРасширениеРеплея As String = ""
    Public Function NeedCorrectExtention() As Boolean
        ' This comparison is ordinal and case-sensitive, so extensions that differ only in letter
        ' case still report that a correction is needed.
        Return (РасширениеРеплея <> КорректноеРасширениеРеплея)
    End Function

    Public Function NewNameWithCorrectExtention() As String
        ' Takes as many trailing characters as РасширениеРеплея has, and throws if FileName is
        ' shorter than that.
        Dim Filename_end = FileName.Substring(FileName.Length - РасширениеРеплея.Length)
        If String.Equals(Filename_end, РасширениеРеплея, StringComparison.OrdinalIgnoreCase) Then
            ' For example, "a.ABC" with a detected ".abc" and a correct ".xyz" becomes "a.xyz".
            Return FileName.Substring(0, FileName.Length - РасширениеРеплея.Length) + КорректноеРасширениеРеплея
        End If
        Return FileName
    End Function

    Public Property ЭтотФайл_МуляжРеплея As Boolean = False
    Public Property WebLink As String = ""
    Public Property ПутьИзМуляжа As String = ""

    Public Property ThisSign As Integer = 0
    Public Property BlocksCounter As Integer = 0
    Public Property BlocksLen As ArrayList = New ArrayList()
    Public Property BlocksText As ArrayList = New ArrayList()

    Public Property ThisIsReplay As Boolean = False
    Public Property IsFullReplay As Boolean = False
    Public Property IsNotFullReplay As Boolean = False

    Public Property FileLen As Integer = 0
    Public Property FileCrc32 As String = ""

End Class

''' <summary>
''' This class is a data holder with no logic, and every counter starts at zero except ВсегоБойцов,
''' which starts at 1.
''' </summary>
Public Class TeamResult
    Public Property ВсегоБойцов As Integer = 1
    Public Property ВыжившихБойцов As Integer = 0
    Public Property НанесеноУрона As Integer = 0
    Public Property РезультатБоя As String = ""
    Public Property РезультатБояРасширенно As String = ""
    Public Property ИмяКоманды As String = ""
    Public Property УничтоженоПротивников As Integer = 0
    Public Property ЭтаКомандаВыиграла As Boolean = False
End Class
