Imports System.IO

Partial Public Class frm_UI_Main

    ''' <summary>
    ''' The keys another window passes on: Left or PageUp opens the previous replay of the current
    ''' replay's folder, Right or PageDown the next one (by file name), and the window that asked
    ''' opens again for it. Other keys, and the first and last replays going further, do nothing.
    ''' </summary>
    Public Sub ГорячиеКлавишиДругихФорм(клавиша As KeyEventArgs, форма As Form)
        Dim шаг As Integer
        Select Case клавиша.KeyCode
            Case Keys.Left, Keys.PageUp : шаг = -1
            Case Keys.Right, Keys.PageDown : шаг = 1
            Case Else : Exit Sub
        End Select
        Dim текущий As String = ThisReplay.FileOnHdd.Adress
        Dim реплеи As List(Of String) = Directory.GetFiles(Path.GetDirectoryName(Path.GetFullPath(текущий))).
            Where(Function(ф) {".wotreplay", ".mtreplay"}.Contains(LCase(Path.GetExtension(ф)))).
            OrderBy(Function(ф) Path.GetFileName(ф), StringComparer.OrdinalIgnoreCase).ToList()
        Dim номер As Integer = реплеи.FindIndex(Function(ф) String.Equals(Path.GetFullPath(ф), Path.GetFullPath(текущий), StringComparison.Ordinal)) + шаг
        If номер < 0 OrElse номер >= реплеи.Count Then Exit Sub
        ОткрытьРеплейВОкне(реплеи(номер), форма)
    End Sub

    ''' <summary>
    ''' Closes the window, reads the replay as this window does, and opens a window of the same kind
    ''' (the program's default one of its type) for it.
    ''' </summary>
    Public Sub ОткрытьРеплейВОкне(путь As String, форма As Form)
        Dim вид As String = форма.GetType().Name
        форма.Close()
        ОткрытьРеплей(путь)
        CType(CallByName(My.Forms, вид, CallType.Get), Form).Show()
    End Sub
End Class
