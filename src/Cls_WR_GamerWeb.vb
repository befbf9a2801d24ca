''' <summary>
''' Holds two public string properties that both start as empty strings.
''' </summary>
Public Class Cls_WR_GamerWeb
	Public Property Ktts As String = ""
	Public Property WorldOfTanks As String = ""

End Class
