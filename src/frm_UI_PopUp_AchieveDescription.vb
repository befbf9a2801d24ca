''' <summary>
''' The picture, name and description of an award, shown over the battle result's awards strip.
''' </summary>
Public Class frm_UI_PopUp_AchieveDescription
End Class
