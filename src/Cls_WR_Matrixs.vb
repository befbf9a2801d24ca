''' <summary>
''' Groups string lookup tables linking WgId with battle ID in both directions, nickname with battle
''' ID, and WgId with cluster, plus typeCompDescr and vehicleType collections.
''' </summary>
Public Class Cls_WR_Matrixs

    Public Property WgId_BattleId As New Dictionary(Of String, String)
    Public Property BattleId_WgId As New Dictionary(Of String, String)
    Public Property Nickname_BattleId As New Dictionary(Of String, String)
    Public Property WgId_Cluster As New Dictionary(Of String, String)
    Public Property CollectionOf_typeCompDescr As New Dictionary(Of String, String)
    Public Property CollectionOf_vehicleType As New Dictionary(Of String, String)

End Class
