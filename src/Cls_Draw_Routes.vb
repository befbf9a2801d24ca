Imports System.Drawing.Drawing2D

''' <summary>
''' Draws the players' routes from the binary part's coordinates as layers over the minimap.
''' </summary>
Public Class Cls_Draw_Routes

    Public Function ПолучитьМаршрутыДляГлавнойФормы() As Bitmap
        Return НарисоватьМаршруты(512)
    End Function

    Public Function ПолучитьМаршрутыДляХроники() As Bitmap
        Return НарисоватьМаршруты(1024)
    End Function

    ''' <summary>
    ''' A transparent square layer, as big as the minimap it lies on: each player's points of
    ''' BinaryPart.MovingCoordinates ("X|Z") joined in the order they came, his last point marked;
    ''' the author yellow, his team green, the other team red, an unknown id grey.
    ''' </summary>
    Private Function НарисоватьМаршруты(размер As Integer) As Bitmap
        Dim маршруты As New Dictionary(Of String, List(Of PointF))
        For Each ид As String In ThisReplay.BinaryPart.MovingCoordinates.Keys
            Dim точки As New List(Of PointF)
            For Each координата As String In ThisReplay.BinaryPart.MovingCoordinates(ид)
                Dim xz As String() = координата.Split("|"c)
                точки.Add(New PointF(CSng(xz(0)), CSng(xz(1))))
            Next
            маршруты.Add(ид, точки)
        Next

        ' The map's box: left X, top Z, width and height, as the map-size string gives them
        ' ("x'W'left'y'H'top"); without it, the box of the points themselves with a tenth more
        ' on each side.
        Dim слева, сверху, ширина, высота As Single
        Dim размеры As String() = ThisReplay.Arena.MapPrefs.СтрокаРазмеров.Split("'"c)
        If размеры.Length = 6 Then
            ширина = CSng(размеры(1)) : слева = CSng(размеры(2))
            высота = CSng(размеры(4)) : сверху = CSng(размеры(5))
        Else
            Dim все = маршруты.Values.SelectMany(Function(т) т).ToList()
            If все.Count > 0 Then
                ширина = Math.Max(все.Max(Function(т) т.X) - все.Min(Function(т) т.X), 1)
                высота = Math.Max(все.Max(Function(т) т.Y) - все.Min(Function(т) т.Y), 1)
                слева = все.Min(Function(т) т.X) - ширина / 10 : сверху = все.Max(Function(т) т.Y) + высота / 10
                ширина *= 1.2F : высота *= 1.2F
            End If
        End If

        Dim слой As New Bitmap(размер, размер)
        Using холст As Graphics = Graphics.FromImage(слой)
            холст.SmoothingMode = SmoothingMode.AntiAlias
            Dim толщина As Single = размер / 256.0F
            For Each ид As String In маршруты.Keys
                Dim точки As PointF() = маршруты(ид).Select(Function(т) New PointF((т.X - слева) / ширина * размер, (сверху - т.Y) / высота * размер)).ToArray()
                If точки.Length = 0 Then Continue For
                Dim цвет As Color = Color.Gray
                If ид = ThisReplay.Author.BattleId Then
                    цвет = Color.Yellow
                ElseIf ThisReplay.Arena.Gamers.ContainsKey(ид) Then
                    цвет = If(ThisReplay.Arena.Gamers(ид).Team = ThisReplay.Author.Team, Color.LimeGreen, Color.Red)
                End If
                Using перо As New Pen(цвет, толщина), кисть As New SolidBrush(цвет)
                    If точки.Length > 1 Then холст.DrawLines(перо, точки)
                    Dim конец As PointF = точки(точки.Length - 1)
                    холст.FillEllipse(кисть, конец.X - толщина * 2, конец.Y - толщина * 2, толщина * 4, толщина * 4)
                End Using
            Next
        End Using
        Return слой
    End Function

End Class
