Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>
''' The chat of the replay's battle (BinaryPart.ChatContent), shown as text.
''' </summary>
Public Class Frm_UI_Chat

    ''' <summary>
    ''' Shows the chat of ThisReplay: a line for each sender and message of the HTML page.
    ''' </summary>
    Public Sub Показать()
        Dim текст As String = Regex.Replace(ThisReplay.BinaryPart.ChatContent, "<br\s*/?>|</p>", vbCrLf)
        RichTextBox_Chat.Text = WebUtility.HtmlDecode(Regex.Replace(текст, "<[^>]*>", "")).Trim()
        Show()
        Activate()
    End Sub

End Class
