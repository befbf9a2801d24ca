Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    Private ReadOnly ЦветаРейтингов As New Cls_WR_StatisticsCalculator

    ''' <summary>
    ''' The close picture at the top right of the drawn window, over its background. The system
    ''' menu's Close (user32 EnableMenuItem) is left alone: a borderless window has none, and Mono
    ''' has no user32.
    ''' </summary>
    Private Sub АктивироватьКнопкуЗакрытия()
        PictureBox_Close.Image = My.Resources._close_button
        PictureBox_Close.Parent = Me
        PictureBox_Close.BackColor = Color.Transparent
        PictureBox_Close.BringToFront()
    End Sub

    ''' <summary>
    ''' Shows everything of the selected player: his panel and vehicle picture, his awards, his
    ''' account id, and his statistics, polled by the timer until they are ready.
    ''' </summary>
    Private Sub ВыбранДругойИгрок(battleId As String)
        If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
        If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
        If ФормаОписанияАчивки.Visible Then ФормаОписанияАчивки.Hide()
        ПоказатьРезультатыИгрока(battleId)
        НарисоватьНаградыИгрока(battleId)
        Label_accountDBID.Text = выбранныйВТаблице_WGID
        ссылкаНаСайтКттс = ""
        dotz = ""
        Timer_ПоказатьСтаткуВыбранногоИгрока.Start()
        ПоказатьСтатистикуИгрока()
    End Sub

    ''' <summary>
    ''' The x-range, in each table's coordinates, of the anonymous icon that НаполнитьТаблицы draws
    ''' into the vehicle picture: at x 55 of the allies' picture and x 28 of the enemies'.
    ''' </summary>
    Private Sub ЗафиксироватьКоординатыАнонимов()
        Dim найдена As Boolean
        Dim ширинаИконки As Integer = New Cls_GetBitmap().FromSource("ui_battleResult_anonim.png", найдена).Width
        столбецАнонимСоюзники = ЛевыйКрайКартинки(DataGridView1, "ContourIcon1") + 55
        столбецАнонимСоюзникиКрай = столбецАнонимСоюзники + ширинаИконки
        столбецАнонимПротивники = ЛевыйКрайКартинки(DataGridView2, "ContourIcon2") + 28
        столбецАнонимПротивникиКрай = столбецАнонимПротивники + ширинаИконки
    End Sub

    ''' <summary>
    ''' The left edge of the 100-px vehicle picture, centred in its column.
    ''' </summary>
    Private Function ЛевыйКрайКартинки(таблица As DataGridView, столбец As String) As Integer
        Dim цель As DataGridViewColumn = таблица.Columns(столбец)
        Dim x As Integer = 0
        For Each другой As DataGridViewColumn In таблица.Columns
            If другой.Visible AndAlso другой.DisplayIndex < цель.DisplayIndex Then x += другой.Width
        Next
        Return x + (цель.Width - 100) \ 2
    End Function

    ''' <summary>
    ''' The allies' table's cursor, as ПерерисоватьКурсор_Противники gives the enemies': a hand over
    ''' the sortable headers, else the busy cursor while statistics load.
    ''' </summary>
    Private Sub ПерерисоватьКурсор_Союзники()
        If dt1_mouse_Row = -1 And dt1_mouse_Column > -1 Then
            Select Case DataGridView1.Columns(dt1_mouse_Column).Name
                Case "Sorting", "Player", "Vehicle", "Damage", "Xp", "Frags", "ассистFull"
                    Me.Cursor = Cursors.Hand
                    Exit Sub
            End Select
        End If
        Me.Cursor = If(статаЗагружена, Cursors.Default, Cursors.AppStarting)
    End Sub

    ''' <summary>
    ''' The allies' anonymous-player pop-up, as СообщитьПроАнонима_Противник_парсер2021 gives the
    ''' enemies': over the anonymous icon of the vehicle picture (column 8) of a row whose player is
    ''' anonymous.
    ''' </summary>
    Public Sub СообщитьПроАнонима_Союзники(dt1_mouse_X As Integer, dt1_mouse_Y As Integer)
        Dim спрятать As Boolean = True
        If dt1_mouse_Row > -1 And dt1_mouse_Column = 8 Then
            Dim ЧитаемаяСтрока As String = DataGridView1.Item("anonim_1", dt1_mouse_Row).Value
            If ЧитаемаяСтрока = "True" AndAlso dt1_mouse_X > столбецАнонимСоюзники And dt1_mouse_X < столбецАнонимСоюзникиКрай And dt1_mouse_Y > строкаАнонимСоюзникиВерх And dt1_mouse_Y < строкаАнонимСоюзникиНиз Then
                спрятать = False
                If ОписаниеАнонима.Visible = False Then
                    Dim ID As String = DataGridView1.Item("ID", dt1_mouse_Row).Value
                    ОписаниеАнонима.fakeName = ThisReplay.Arena.Gamers(ID).Name_fake
                    ОписаниеАнонима.realName = ThisReplay.Arena.Gamers(ID).Name
                    ОписаниеАнонима.Show(Me)
                    ОписаниеАнонима.Location = New Point(Me.Location.X + DataGridView1.Location.X + столбецАнонимСоюзникиКрай + 5,
                                                         Me.Location.Y + DataGridView1.Location.Y + ((dt1_mouse_Row + 2) * 22) + 4)
                End If
            End If
        End If
        If спрятать AndAlso ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
    End Sub

    ''' <summary>
    ''' A loaded badge, fitted into the 23-px badge column's cell.
    ''' </summary>
    Private Function СместитьБейдж(бейдж As Bitmap) As Bitmap
        Return ВписатьВЯчейку(бейдж, DataGridView1.Columns("badge1pic").Width)
    End Function

    ''' <summary>
    ''' A loaded platoon icon, fitted into the 18-px platoon column's cell.
    ''' </summary>
    Private Function СместитьИконкуВзвода(иконка As Bitmap) As Bitmap
        Return ВписатьВЯчейку(иконка, DataGridView1.Columns("platoon1pic").Width)
    End Function

    ''' <summary>
    ''' The picture scaled down, keeping its proportions, to fit a cell of that width and of the
    ''' 22-px row, and centred in it.
    ''' </summary>
    Private Function ВписатьВЯчейку(картинка As Bitmap, ширина As Integer) As Bitmap
        Dim высота As Integer = 22
        Dim масштаб As Double = Math.Min(1, Math.Min(ширина / картинка.Width, высота / картинка.Height))
        Dim w As Integer = Math.Max(1, CInt(картинка.Width * масштаб))
        Dim h As Integer = Math.Max(1, CInt(картинка.Height * масштаб))
        Dim ячейка As New Bitmap(ширина, высота)
        Using g As Graphics = Graphics.FromImage(ячейка)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(картинка, (ширина - w) \ 2, (высота - h) \ 2, w, h)
        End Using
        Return ячейка
    End Function

    ''' <summary>
    ''' "name[clan]" (no brackets without a clan), the name cut and ended with "…" until the whole
    ''' fits that width in that font.
    ''' </summary>
    Private Function УместитьИмя_парсер2021(ник As String, клан As String, ширина As Integer, шрифт As Font) As String
        Dim хвост As String = If(Len(клан) > 0, "[" & клан & "]", "")
        Dim имя As String = ник & хвост
        Dim длина As Integer = Len(ник)
        Do While длина > 1 AndAlso TextRenderer.MeasureText(имя, шрифт).Width > ширина
            длина -= 1
            имя = Strings.Left(ник, длина) & "…" & хвост
        Loop
        Return имя
    End Function

    Private Function SetWN8color(рейтинг As Integer) As Color
        Return ЦветаРейтингов.SetWN8color(рейтинг)
    End Function

    Private Function SetEFcolor(рейтинг As Integer) As Color
        Return ЦветаРейтингов.SetEFcolor(рейтинг)
    End Function

    Private Function SetWGRcolor(рейтинг As String) As Color
        Return ЦветаРейтингов.SetWGRcolor(рейтинг)
    End Function

    Private Function SetWINcolor(рейтинг As String) As Color
        Return ЦветаРейтингов.SetWINcolor(рейтинг)
    End Function
End Class
