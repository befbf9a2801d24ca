' Builds the header strip that sits above the two team tables of the battle result form and shows
' it in PictureBox_TopLine. A 50 px high bitmap spanning both grids is painted in layers: a
' stretched two-line background, a black rule under each grid, then the side labels. When the
' battle has no vehicle switching, per-class vehicle icons with counts for both sides and the
' centered kill score are also drawn, before the labels. Every position is derived from the
' locations and sizes of DataGridView1 and DataGridView2, so both grids must be laid out before
' the call. Each source image passes through КопияКартинки and the copy is disposed right after it
' is drawn.
Imports System.Drawing.Imaging

Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

#Region "Нарисовать картинку над 2(3) таблицами"
    ''' <summary>
    ''' Two Graphics objects paint the same bitmap: Рисовалка for lines and text, and a short-lived
    ''' g for each image. Later draws cover earlier ones, so the order of the blocks below is the
    ''' layering order.
    ''' </summary>
    Sub НарисоватьКартинкуНадТаблицами()
        Dim Картинки As New Cls_GetBitmap
        Dim БольшаяКартинка As Bitmap
        ' Spans from the left edge of grid 1 to the right edge of grid 2, plus 40 px; e.g. grid 1
        ' at X=10, grid 2 at X=500 and 480 wide gives 980 - 10 + 40 = 1010.
        Dim ШиринаФона As Integer = (DataGridView2.Size.Width + DataGridView2.Location.X) - DataGridView1.Location.X + 40
        БольшаяКартинка = New Bitmap(ШиринаФона, 50)
        Dim Рисовалка As Graphics = Graphics.FromImage(БольшаяКартинка)
        ' Each image block passes ВысотаИконки as the width and ШиринаИконки as the height to
        ' DrawImage, so icons come out 26 px wide and 33 px tall.
        Dim ШиринаИконки As Integer = 33
        Dim ВысотаИконки As Integer = 26
        ' Y offsets inside the 50 px bitmap: 16 for class counts, 6 for the two scores, and 4 for
        ' the tie colon.
        Dim ВысотаНомера As Integer = 16
        Dim ВысотаСчёта As Integer = 6
        Dim ВысотаНомера2 As Integer = 4
        Dim ОбщаяШиринаТаблицЗначковСразу2 As Integer = ШиринаФона
        ' "/" yields a Double that is rounded when stored as Integer; with ШиринаФона = 1010 this
        ' is 126.25 → 126, and the step on the next line is 126 * 2 / 5 = 50.4 → 50.
        Dim ОбщаяШиринаОднойТаблицыЗначков As Integer = ОбщаяШиринаТаблицЗначковСразу2 / 8 '59 мат. часть
        Dim ШагИконок As Integer = ОбщаяШиринаОднойТаблицыЗначков * 2 / 5 '23

        Dim ШрифтНадписей As Font = Шрифты.Использовать_Cuprum_Bold(12)
        ' ШрифтНадписей and ШрифтЧисел are the same font and size. The side labels use
        ' ШрифтНадписей and the class counts use ШрифтЧисел.
        Dim ШрифтЧисел As Font = Шрифты.Использовать_Cuprum_Bold(12)
        ' Labels and class counts use a 12 pt face and the score uses a 24 pt one; all three fonts
        ' are disposed at the end of the method.
        Dim ШрифтСчёта As Font = Шрифты.Использовать_Univers_Bold(24)

        ' Зел and Красн color the scores and are reused for the ally and enemy labels, so they
        ' stay alive until after the labels are drawn.
        Dim Shadow As New SolidBrush(Color.Gray)
        Dim Зел As SolidBrush = New SolidBrush(Color.FromArgb(121, 207, 3))
        Dim Красн As SolidBrush = New SolidBrush(Color.FromArgb(254, 7, 6))

        ' First ally icon X, e.g. 75 + 126 = 201. Each later icon advances by ШагИконок, and its
        ' count is drawn ШиринаШагаПоПлюсикам (25 px) to the right of the icon.
        Dim ИконкаX As Integer = 75 + ОбщаяШиринаОднойТаблицыЗначков '25-34
        Dim ЧислоX As Integer = 0
        Dim ШиринаШагаПоПлюсикам As Integer = 25

#Region "Картинка из двух чёрных линий и жёлтого текста"
        'Рисуем два чёрных прямоугольника и жёлтую надпись:

        Dim Картинка2ЧернЛинии As Bitmap = КопияКартинки(Картинки.FromSource("ui_commonResult_two_black_lines.png", False))
        Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
            ' Drawn first so that every later element overlays it. It is stretched to ШиринаФона +
            ' 80, wider than the bitmap, so the right 80 px are clipped.
            g.DrawImage(Картинка2ЧернЛинии, 0, 10, ШиринаФона + 80, 31)
            Картинка2ЧернЛинии.Dispose()
        End Using

#End Region

        ' When this flag is set, the icons, class counts and score are skipped; the rules and
        ' labels are still drawn.
        Dim естьСменаМашин As Boolean = ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин

        ' Row 49 is the last pixel row of the 50 px bitmap. Each rule runs from a grid's left X to
        ' its last column, hence the -1.
        Dim ЛинияY As Integer = 49
        Рисовалка.DrawLine(System.Drawing.Pens.Black, DataGridView1.Location.X, ЛинияY, DataGridView1.Size.Width + DataGridView1.Location.X - 1, ЛинияY)
        Рисовалка.DrawLine(System.Drawing.Pens.Black, DataGridView2.Location.X, ЛинияY, DataGridView2.Size.Width + DataGridView2.Location.X - 1, ЛинияY)

        If Not естьСменаМашин Then
#Region "Рисуем иконки сау"
            ' Pattern for every class block: copy, draw, dispose, then draw the count three times,
            ' in black 1 px left and 1 px right, then WhiteSmoke on top, giving a horizontal
            ' outline. The icon Y differs per class (12, 11, 11, 10, 7).
            Dim BmpИконаСАУ As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_sau_ally.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(BmpИконаСАУ, ИконкаX, 12, ВысотаИконки, ШиринаИконки)
                BmpИконаСАУ.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(сау1, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(сау1, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(сау1, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок

#End Region

#Region "Рисуем иконки лт"
            Dim БмпЭмблемаЛТ As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_lt_ally.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаЛТ, ИконкаX, 11, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаЛТ.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(лт1, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(лт1, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(лт1, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок
#End Region

#Region "Рисуем иконки пт"
            Dim БмпЭмблемаПТ As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_pt_ally.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаПТ, ИконкаX, 11, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаПТ.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(пт1, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(пт1, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(пт1, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок

#End Region

#Region "Рисуем иконки ст"
            Dim БмпЭмблемаСТ As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_st_ally.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаСТ, ИконкаX, 10, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаСТ.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(ст1, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(ст1, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(ст1, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок
#End Region

#Region "Рисуем иконки тт"
            Dim БмпЭмблемаТТ As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_tt_ally.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                ' The heavy icon is shifted 5 px left and up to Y 7. Its count still uses the
                ' unshifted ИконкаX.
                g.DrawImage(БмпЭмблемаТТ, ИконкаX - 5, 7, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаТТ.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(тт1, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(тт1, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(тт1, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок

            ИконкаX = ОбщаяШиринаОднойТаблицыЗначков * 5 - 25

            ' The enemy row restarts at ОбщаяШиринаОднойТаблицыЗначков * 5 - 25 (126 * 5 - 25 =
            ' 605 in the example), independent of where the ally row ended. It runs in mirrored
            ' class order, heavy first and SPG last.
            Dim БмпЭмблемаТТ0 As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_tt_enemy.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаТТ0, ИконкаX - 5, 7, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаТТ0.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(тт2, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(тт2, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(тт2, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок

#End Region

#Region "Рисуем иконки ст"
            Dim БмпЭмблемаСТ0 As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_st_enemy.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаСТ0, ИконкаX, 10, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаСТ0.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(ст2, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(ст2, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(ст2, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок
#End Region

#Region "Рисуем иконки пт"
            Dim БмпЭмблемаПТ0 As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_pt_enemy.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаПТ0, ИконкаX, 11, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаПТ0.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(пт2, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(пт2, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(пт2, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок
#End Region

#Region "Рисуем иконки лт"
            Dim БмпЭмблемаЛТ0 As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_lt_enemy.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(БмпЭмблемаЛТ0, ИконкаX, 11, ВысотаИконки, ШиринаИконки)
                БмпЭмблемаЛТ0.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(лт2, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(лт2, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(лт2, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)

            ИконкаX += ШагИконок
#End Region

#Region "Рисуем иконки сау"
            Dim BmpИконаСАУ0 As Bitmap = КопияКартинки(Картинки.FromSource("ui_battleResult_veh_sau_enemy.png", False))
            Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                g.DrawImage(BmpИконаСАУ0, ИконкаX, 12, ВысотаИконки, ШиринаИконки)
                BmpИконаСАУ0.Dispose()
            End Using

            ЧислоX = ИконкаX + ШиринаШагаПоПлюсикам

            Рисовалка.DrawString(сау2, ШрифтЧисел, Brushes.Black, ЧислоX - 1, ВысотаНомера)
            Рисовалка.DrawString(сау2, ШрифтЧисел, Brushes.Black, ЧислоX + 1, ВысотаНомера)
            Рисовалка.DrawString(сау2, ШрифтЧисел, Brushes.WhiteSmoke, ЧислоX, ВысотаНомера)
            ИконкаX += ШагИконок
#End Region

#Region "Рисуем %"
            ' Both scores default to 0. If the author's team is neither "1" nor "2" they stay 0
            ' and the tie layout with the colon is used.
            Dim СчётСоюзников As Integer = 0
            Dim СчётПротивников As Integer = 0
            ' The ally score is the author's team's count of destroyed enemies, looked up in
            ' TeamsResult by team key. The enemy score uses the other key.
            Select Case ThisReplay.Author.Team
                Case "1"
                    СчётСоюзников = ThisReplay.RollResult.TeamsResult("1").УничтоженоПротивников
                    СчётПротивников = ThisReplay.RollResult.TeamsResult("2").УничтоженоПротивников
                Case "2"
                    СчётСоюзников = ThisReplay.RollResult.TeamsResult("2").УничтоженоПротивников
                    СчётПротивников = ThisReplay.RollResult.TeamsResult("1").УничтоженоПротивников
            End Select

            Dim Разделитель As String = ":"
            ' On a win or a loss the separator is emptied and a banner is drawn at a fixed X (477
            ' for ally, 583 for enemy), Y 11, 29 px high and at its own width. These X values do
            ' not follow ШиринаФона.
            If СчётСоюзников > СчётПротивников Then
                Разделитель = ""
                Dim КлипнутаяКарта3 As Bitmap
                КлипнутаяКарта3 = КопияКартинки(Картинки.FromSource("ui_battleResult_win_to_ally.png", False))
                Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                    g.DrawImage(КлипнутаяКарта3, 477, 11, КлипнутаяКарта3.Width, 29)
                    КлипнутаяКарта3.Dispose()
                End Using
            ElseIf СчётСоюзников < СчётПротивников Then
                Разделитель = ""
                Dim КлипнутаяКарта3 As Bitmap
                КлипнутаяКарта3 = КопияКартинки(Картинки.FromSource("ui_battleResult_win_to_enemy.png", False))

                Using g As Graphics = Graphics.FromImage(БольшаяКартинка)
                    g.DrawImage(КлипнутаяКарта3, 583, 11, КлипнутаяКарта3.Width, 29)
                    КлипнутаяКарта3.Dispose()
                End Using
            End If
            ' The integer scores are converted to strings for measuring, so the widths match the
            ' drawn text.
            Dim РазмерРазделителя As SizeF = Рисовалка.MeasureString(Разделитель, ШрифтСчёта)
            Dim РазмерСчёта1 As SizeF = Рисовалка.MeasureString(СчётСоюзников, ШрифтСчёта)
            Dim РазмерСчёта2 As SizeF = Рисовалка.MeasureString(СчётПротивников, ШрифтСчёта)

            ' The colon is centered and the scores sit 30 px left and right of center. E.g. center
            ' 1010 / 2 = 505 and a score 20 px wide gives 505 - 30 - 10 = 465.
            Dim ПозицияРазделителя As Integer = (ШиринаФона / 2) - (РазмерРазделителя.Width / 2)
            Dim ПозицияСчёта1 As Integer = (ШиринаФона / 2) - 30 - (РазмерСчёта1.Width / 2)
            Dim ПозицияСчёта2 As Integer = (ШиринаФона / 2) + 30 - (РазмерСчёта2.Width / 2)


            Рисовалка.DrawString(СчётСоюзников, ШрифтСчёта, Зел, ПозицияСчёта1, ВысотаСчёта)
            Рисовалка.DrawString(СчётПротивников, ШрифтСчёта, Красн, ПозицияСчёта2, ВысотаСчёта)
            ' The gray colon is drawn only on a tie, at Y 4 rather than the scores' Y 6.
            If СчётСоюзников = СчётПротивников Then Рисовалка.DrawString(Разделитель, ШрифтСчёта, Shadow, ПозицияРазделителя, ВысотаНомера2)

#End Region
        End If

#Region "Выводим название союзников и противников"

        ' In "epic" mode team "1" is labelled attackers and team "2" defenders. Any other mode or
        ' team keeps the default ally/enemy texts.
        Dim режимИгры As String = ThisReplay.Arena.RollPrefs.GameplayID
        Dim Надпись0 As String = "СОЮЗНИКИ"
        If режимИгры = "epic" Then
            Select Case ThisReplay.Author.Team
                Case "1"
                    Надпись0 = "Атакующие"
                Case "2"
                    Надпись0 = "Обороняющиеся"
            End Select
        End If

        Dim РазмерНадписи0 As SizeF = Рисовалка.MeasureString(Надпись0, ШрифтНадписей)
        ' The left label starts 2 px left of grid 1.
        Dim ТочкаНачалаХ As Integer = DataGridView1.Location.X - 2
        ' Centers the text vertically in the 50 px bitmap, e.g. a 20 px high label gives 25 - 10 =
        ' 15; the right label reuses this Y.
        Dim ТочкаНачалаY As Integer = (БольшаяКартинка.Height / 2) - (РазмерНадписи0.Height / 2)
        Рисовалка.DrawString(Надпись0, ШрифтНадписей, Brushes.Black, ТочкаНачалаХ - 1, ТочкаНачалаY - 1)
        Рисовалка.DrawString(Надпись0, ШрифтНадписей, Brushes.Black, ТочкаНачалаХ + 1, ТочкаНачалаY + 1)
        Рисовалка.DrawString(Надпись0, ШрифтНадписей, Зел, ТочкаНачалаХ, ТочкаНачалаY)

        Dim Надпись1 As String = "ПРОТИВНИК"
        If режимИгры = "epic" Then
            Select Case ThisReplay.Author.Team
                Case "1"
                    Надпись1 = "Обороняющиеся"
                Case "2"
                    Надпись1 = "Атакующие"
            End Select
        End If
        Dim РазмерНадписи1 As SizeF = Рисовалка.MeasureString(Надпись1, ШрифтНадписей)
        ' Right-aligns the enemy label to grid 2's right edge, overhanging it by 4 px. Both labels
        ' get a diagonal black shadow (-1,-1 and +1,+1) under the colored text.
        Dim ТочкаНачалаХ1 As Integer = (DataGridView2.Location.X + DataGridView2.Size.Width) - РазмерНадписи1.Width + 4
        Рисовалка.DrawString(Надпись1, ШрифтНадписей, Brushes.Black, ТочкаНачалаХ1 - 1, ТочкаНачалаY - 1)
        Рисовалка.DrawString(Надпись1, ШрифтНадписей, Brushes.Black, ТочкаНачалаХ1 + 1, ТочкаНачалаY + 1)
        Рисовалка.DrawString(Надпись1, ШрифтНадписей, Красн, ТочкаНачалаХ1, ТочкаНачалаY)

#End Region
        Рисовалка.Dispose()
        ' Only the drawing tools are released here; БольшаяКартинка is not disposed because the
        ' picture box keeps using it.
        Shadow.Dispose()
        Зел.Dispose()
        Красн.Dispose()
        ШрифтНадписей.Dispose()
        ШрифтЧисел.Dispose()
        ШрифтСчёта.Dispose()
        ' Any image previously assigned to PictureBox_TopLine is replaced without being disposed
        ' here.
        PictureBox_TopLine.Image = БольшаяКартинка
        ' The height comes from the высотаЛинииСчёта field, not from the bitmap's 50 px.
        PictureBox_TopLine.Size = New Size(ШиринаФона, высотаЛинииСчёта)
        ' Built from grid 1's location, so Width holds its X and Height its Y. Width is then
        ' replaced to center the strip in the form, and Height becomes 45 px above the grid's top.
        Dim ЖелаемоеМестоУлитки As New Size(DataGridView1.Location)
        ЖелаемоеМестоУлитки.Width = ((Me.Width - ШиринаФона) / 2)
        ЖелаемоеМестоУлитки.Height = ЖелаемоеМестоУлитки.Height - 45
        PictureBox_TopLine.Location = ЖелаемоеМестоУлитки

    End Sub

    ''' <summary>
    ''' Using disposes the source once New Bitmap has copied it, so callers never keep the loaded
    ''' image alive. The returned copy belongs to the caller, which disposes it after drawing.
    ''' </summary>
    Private Shared Function КопияКартинки(Исходная As Image) As Bitmap
        Using Исходная
            Return New Bitmap(Исходная)
        End Using
    End Function
#End Region
End Class
