''' <summary>
''' The description of a player's badge, shown beside his row in the battle result.
''' </summary>
Public Class frm_UI_PopUp_Badge
    ''' <summary>The player's key in ThisReplay.Arena.Gamers.</summary>
    Public Property BattleID As String = ""
End Class
