Imports System.Drawing.Drawing2D

''' <summary>
''' Progress bar drawn in the game's style for the loading and indexing display of the collection
''' window: a dark track with an amber part for the share done.
''' </summary>
Public Class cls_ProgressBarWG

    Private ReadOnly цветДорожки As Color = Color.FromArgb(40, 36, 32)
    Private ReadOnly цветВерха As Color = Color.FromArgb(255, 196, 64)
    Private ReadOnly цветНиза As Color = Color.FromArgb(190, 100, 16)

    ''' <summary>
    ''' Draws the bar into the area; a maximum of 0 gives the empty track.
    ''' </summary>
    Public Sub Нарисовать(g As Graphics, область As Rectangle, значение As Integer, максимум As Integer)
        Using кисть As New SolidBrush(цветДорожки)
            g.FillRectangle(кисть, область)
        End Using
        If максимум <= 0 Then Exit Sub
        Dim готово As Integer = CInt(область.Width * Math.Min(значение, максимум) / максимум)
        If готово <= 0 Then Exit Sub
        Using кисть As New LinearGradientBrush(область, цветВерха, цветНиза, LinearGradientMode.Vertical)
            g.FillRectangle(кисть, область.X, область.Y, готово, область.Height)
        End Using
    End Sub

End Class
