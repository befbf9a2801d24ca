''' <summary>
''' The picture, name and description of an award, shown over the battle result's awards strip.
''' The window grows with its texts, so its caller can place it by its height as soon as the texts
''' are set.
''' </summary>
Public Class frm_UI_PopUp_AchieveDescription

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub Текст_SizeChanged(sender As Object, e As EventArgs) Handles Label1.SizeChanged, Label2.SizeChanged
        Label1.Top = Label2.Bottom + 6
        ClientSize = New Size(ClientSize.Width, Math.Max(PictureBox1.Bottom, Label1.Bottom) + 6)
    End Sub
End Class
