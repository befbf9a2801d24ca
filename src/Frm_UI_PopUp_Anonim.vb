''' <summary>
''' Shows an anonymous player's real name under the name the battle gave him.
''' </summary>
Public Class Frm_UI_PopUp_Anonim
    Public Property fakeName As String = ""
    Public Property realName As String = ""
End Class
