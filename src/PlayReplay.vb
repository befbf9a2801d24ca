''' <summary>
''' The lists of the older way of finding the game clients, read by the client windows.
''' </summary>
Public Module PlayReplay
    Public arrClientPaths As New List(Of String)
    Public arrClientNames As New List(Of String)
    Public arrClientNamesWithFold As New List(Of String)
    Public arrClientDateForSort As New List(Of Integer)
    Public arrTempNames As New List(Of String)
    Public arrTempPaths As New List(Of String)
End Module
