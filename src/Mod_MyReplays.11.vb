Partial Module Mod_MyReplays

    ''' <summary>
    ''' Moves the parsed blocks into the replay's parts: CommonTags, Gamers, TeamPrefs, Matrix,
    ''' Author, ClientVersion and the server's cluster.
    ''' </summary>
    Private Sub МигрироватьРеплей()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' SetOneVehicleInfo for every vehicle of every gamer, and in developer mode the check of its
    ''' typeCompDescr.
    ''' </summary>
    Private Sub ЗаписатьИнфоМашин()
        Throw New NotImplementedException()
    End Sub

End Module
