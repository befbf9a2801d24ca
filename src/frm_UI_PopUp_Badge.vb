''' <summary>
''' The description of a player's badge, shown beside his row in the battle result: the big badge
''' picture over its coloured highlight, the badge's name and its description.
''' </summary>
Public Class frm_UI_PopUp_Badge
    ''' <summary>The player's key in ThisReplay.Arena.Gamers.</summary>
    Public Property BattleID As String = ""

    Private ReadOnly Шрифты As New cls_Шрифты

    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub frm_UI_PopUp_Badge_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then НарисоватьОписание()
    End Sub

    ''' <summary>
    ''' Draws the description of the player's first badge ("0") as the window's background and
    ''' sizes the window to it.
    ''' </summary>
    Sub НарисоватьОписание()
        Dim нашивка As BadgePreferences = ThisReplay.Arena.Gamers(BattleID).Badge.Prefs("0")
        Dim картинки As New Cls_GetBitmap
        Dim есть As Boolean
        Dim ширина As Integer = 360
        Dim шрифтИмени As Font = Шрифты.Использовать_Cuprum_Bold(12)
        Dim шрифтТекста As Font = Шрифты.Использовать_Cuprum_Regular(10)
        Dim фон As New Bitmap(ширина, 300)
        Dim высота As Integer
        Using g As Graphics = Graphics.FromImage(фон)
            g.Clear(Color.FromArgb(25, 23, 17))
            Dim подсветка As Bitmap = картинки.FromSource("ui_badge_highlights_" & нашивка.ЦветФона & ".png", есть)
            If есть Then g.DrawImage(подсветка, 5, 5, 80, 80)
            Dim большая As Bitmap = картинки.FromSource(нашивка.БольшаяКартинка, есть)
            If есть Then g.DrawImage(большая, 5, 5, 80, 80)
            Dim текст As New RectangleF(92, 5, ширина - 97, 290)
            g.DrawString(нашивка.Название, шрифтИмени, Brushes.WhiteSmoke, текст)
            Dim имя As SizeF = g.MeasureString(нашивка.Название, шрифтИмени, CInt(текст.Width))
            текст.Y += имя.Height + 4
            g.DrawString(нашивка.Описание, шрифтТекста, Brushes.LightGray, текст)
            Dim описание As SizeF = g.MeasureString(нашивка.Описание, шрифтТекста, CInt(текст.Width))
            высота = Math.Min(300, Math.Max(90, CInt(текст.Y + описание.Height + 6)))
            Using рамка As New Pen(Color.FromArgb(60, 58, 48))
                g.DrawRectangle(рамка, 0, 0, ширина - 1, высота - 1)
            End Using
        End Using
        BackgroundImage = фон
        Size = New Size(ширина, высота)
    End Sub
End Class
