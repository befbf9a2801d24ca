''' <summary>
''' The index of the replay collection ("Моя коллекция") and its files.
''' </summary>
Module Mod_MyCollection

    ''' <summary>
    ''' Files index: full path of a replay file → MiniKey of the replay in it. Several files can
    ''' hold the same replay, so this can have more entries than MiniReplay_Datas.
    ''' </summary>
    Public MiniReplay_Files As New Dictionary(Of String, String)

    ''' <summary>
    ''' Replay index: MiniKey → summary of that replay.
    ''' </summary>
    Public MiniReplay_Datas As New Dictionary(Of String, Cls_Mini_OneReplay)

    ''' <summary>
    ''' Progress of the collection operation that is running now.
    ''' </summary>
    Public MiniReplStatus As New Cls_MiniReplStatus

    Public Sub Load_MiniReplay_Files_FromFile()
        Throw New NotImplementedException()
    End Sub

    Public Sub Load_MiniReplay_Datas_FromFile()
        Throw New NotImplementedException()
    End Sub

    Public Sub Save_MiniReplay_Files_ToFile()
        Throw New NotImplementedException()
    End Sub

    Public Sub Save_MiniReplay_Datas_ToFile()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Erases the saved collection index; the callers clear MiniReplay_Datas and MiniReplay_Files
    ''' themselves.
    ''' </summary>
    Public Sub ResetMyCollection()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Moves the file to the recycle bin.
    ''' </summary>
    Public Sub УдалитьВКорзину(ByVal FileName As String)
        Throw New NotImplementedException()
    End Sub

End Module
