Partial Public Class frm_UI_Main

    ''' <summary>
    ''' The keys another window passes on: they switch to the previous or next replay of its folder.
    ''' </summary>
    Public Sub ГорячиеКлавишиДругихФорм(клавиша As KeyEventArgs, форма As Form)
        Throw New NotImplementedException()
    End Sub
End Class
