''' <summary>
''' The server the battle was played on and its cluster (a key of cls_DATA_servers).
''' </summary>
Public Class Cls_WR_ServerPreferences
    Public Property ServerName As String = ""
    Public Property ServerNameOriginal As String = ""
    Public Property ServerCluster As String = ""

    ''' <summary>
    ''' True where players of several regions meet (the common test and the sandbox), so each
    ''' player's own region has to be found from his account number.
    ''' </summary>
    Public Function Вычислять_StatisticsID() As Boolean
        Select Case ServerCluster
            Case "Test", "Sandbox" : Return True
        End Select
        Return False
    End Function
End Class
