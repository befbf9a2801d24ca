''' <summary>
''' The older way (РаботаСКлиентами2022 off) to find the game clients and the one for the replay.
''' </summary>
Public Class cls_ВоспроизвестиРеплей
    Public Sub НайтиВсехКлиентов()
        Throw New NotImplementedException()
    End Sub

    Public Sub НайтиКлиентаДляРеплея()
        Throw New NotImplementedException()
    End Sub
End Class
