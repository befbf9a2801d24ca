''' <summary>
''' Shows an anonymous player's real name under the name the battle gave him.
''' </summary>
Public Class Frm_UI_PopUp_Anonim
    Public Property fakeName As String = ""
    Public Property realName As String = ""

    Private ReadOnly Шрифты As New cls_Шрифты

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub Frm_UI_PopUp_Anonim_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then НарисоватьИмена()
    End Sub

    ''' <summary>
    ''' Draws both names as the window's background and sizes the window to them.
    ''' </summary>
    Sub НарисоватьИмена()
        Dim строки As String = "Игрок скрыл свой ник" & vbCrLf & "Имя в бою: " & fakeName & vbCrLf & "Настоящее имя: " & realName
        Dim шрифт As Font = Шрифты.Использовать_Cuprum_Regular(11)
        Dim размер As Size
        Using g As Graphics = Graphics.FromImage(New Bitmap(1, 1))
            размер = Drawing.Size.Ceiling(g.MeasureString(строки, шрифт))
        End Using
        размер += New Size(12, 10)
        Dim фон As New Bitmap(размер.Width, размер.Height)
        Using g As Graphics = Graphics.FromImage(фон)
            g.Clear(Color.FromArgb(25, 23, 17))
            g.DrawString(строки, шрифт, Brushes.LightGray, 6, 5)
            Using рамка As New Pen(Color.FromArgb(60, 58, 48))
                g.DrawRectangle(рамка, 0, 0, размер.Width - 1, размер.Height - 1)
            End Using
        End Using
        BackgroundImage = фон
        Size = размер
    End Sub
End Class
