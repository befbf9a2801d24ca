Partial Public Class frm_UI_Main

    ''' <summary>
    ''' Colours the Play button by how well the found clients fit the replay.
    ''' </summary>
    Public Sub РаскраситьКнопку_Play()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Starts the replay in the game client of that path.
    ''' </summary>
    Public Sub ВоспроизвестиРеплей_newUI(путьКлиента As String)
        Throw New NotImplementedException()
    End Sub
End Class
