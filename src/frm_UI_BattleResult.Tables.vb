' Builds the battle-result view from the loaded replay: it fills one grid with the author's team
' and another with the opposing players, one row per player, then post-processes the rows.
' НаполнитьТаблицы must run first. It writes image paths, flags and padded text into cells, fills
' the per-class counters (тт1…лт2) and the HP sums (health1, health2) shared with the form, and
' sets выбранныйВТаблице_BattleID to the author. Once the rows are in place and sorted, it calls
' ПодкраситьТимКиллеров, ПоказатьИконкиВзводов and the other helpers, which walk the finished rows
' by index and read back those cell values.
Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

#Region "Таблицы"
    ''' <summary>
    ''' Rebuilds both grids from scratch: rows, class counters and HP sums are all reset first, so
    ''' calling it again replaces the previous contents instead of appending to them. Each player
    ''' goes to DataGridView1 when their team equals the author's team and to DataGridView2
    ''' otherwise.
    ''' </summary>
    Sub НаполнитьТаблицы()
        ' FromSource sets the Boolean passed to it; the code treats True as "image was loaded". nf
        ' is shared by the class-icon and anonymous-icon loads, nf2 by the flag, and nfContour by
        ' the vehicle contour.
        Dim gb As New Cls_GetBitmap : Dim nf As Boolean, nf2 As Boolean, nfContour As Boolean
        ' Read once per fill. When it is unchecked, players with an anonymous nick show their fake
        ' name and no clan tag.
        Dim showRealNames = CheckBox_realNames.Checked


        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        Dim deadColor As Color = Color.Gray
        Dim authorName = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Name
        Dim режимИгры As String = ThisReplay.Arena.RollPrefs.РежимИгры

        'обнуляем счетчики типов техники
        тт1 = 0 : тт2 = 0
        ст1 = 0 : ст2 = 0
        лт1 = 0 : лт2 = 0
        пт1 = 0 : пт2 = 0
        сау1 = 0 : сау2 = 0

        ' Sums of each team's remaining HP, compared after the loop to colour the two HP labels.
        health1 = 0 : health2 = 0

        ' Each font is created once and shared by the styles of many cells. Each grid gets its own
        ' pair because each pair is derived from that grid's font.
        Dim strikeoutFont As New Font(DataGridView1.Font, FontStyle.Strikeout)
        Dim boldFont As New Font(DataGridView1.Font, FontStyle.Bold)
        Dim strikeoutFont_2 As New Font(DataGridView2.Font, FontStyle.Strikeout)
        Dim boldFont_2 As New Font(DataGridView2.Font, FontStyle.Bold)
        Dim fontBrush As New SolidBrush(textColor)
        ' Font used to paint the vehicle level number onto each composed icon.
        Dim fontCountToHealBadge As Font = Шрифты.Использовать_Cuprum_Bold(8)
        Dim gameplayID As String = ThisReplay.Arena.RollPrefs.GameplayID
        'Заполняем 2 таблицы - с играми команды автора и с играми вражеской команды
        For Each gamerID As String In ThisReplay.Arena.Gamers.Keys
            ' Only the player's first vehicle key is used, for class, short name, nation, contour
            ' and level alike.
            Dim vehicleKey = ThisReplay.Arena.Gamers(gamerID).GetVehiclesFirstKey
            'параметры игрока. Собираем в переменные для удобства чтения
            Dim isFakeNameForShow As Boolean = (ThisReplay.Arena.Gamers(gamerID).АнонимныйНикВлючен) AndAlso (Not showRealNames)
            Dim position As String = ThisReplay.Arena.Gamers(gamerID).ПозицияВкоманде
            Dim clan As String = ThisReplay.Arena.Gamers(gamerID).ClanAbbrev
            Dim nickName As String = If(isFakeNameForShow, ThisReplay.Arena.Gamers(gamerID).Name_fake, ThisReplay.Arena.Gamers(gamerID).Name)
            Dim vehicleClass As String = LCase(ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.ТипТехники)
            Dim vehicle As String = ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.МашинаКратко
            Dim DMG As String = ThisReplay.Arena.Gamers(gamerID).Result.НанесеноУрона
            Dim XP As String = ThisReplay.Arena.Gamers(gamerID).Result.ПолученоЧистогоОпыта
            Dim team As String = ThisReplay.Arena.Gamers(gamerID).Team
            Dim IsTeamKiller As Boolean = ThisReplay.Arena.Gamers(gamerID).IsTeamKiller
            Dim СтранаМашины As String = ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.СтранаМашины
            Dim isAlive As Boolean = ThisReplay.Arena.Gamers(gamerID).IsAlive
            Dim frags As Integer = ThisReplay.Arena.Gamers(gamerID).Result.Фрагов
            Dim teammatesKilled As Integer = ThisReplay.Arena.Gamers(gamerID).Result.УничтоженоСоюзников
            ' Frags shown exclude teamkills, e.g. 3 frags with 1 ally destroyed shows 2. Only a
            ' result of exactly zero gets special styling further down.
            Dim fregs_correct As Integer = frags - teammatesKilled
            ' Assist is the sum of the three assisted-damage kinds.
            Dim assistFull As Integer = ThisReplay.Arena.Gamers(gamerID).Result.ПереданоУронаПоГусле + ThisReplay.Arena.Gamers(gamerID).Result.ПереданоУронаПоЗасвету + ThisReplay.Arena.Gamers(gamerID).Result.ПереданоУронаПоСтану
            ' Only used to measure the name while fitting it into ширинаИмени: bold for alive
            ' players, regular for dead ones. It is disposed right after fitting.
            Dim nameFont As New Font(DataGridView1.Font, FontStyle.Regular)
            If isAlive Then
                nameFont.Dispose()
                nameFont = New Font(DataGridView1.Font, FontStyle.Bold)
            End If
            ' An anonymized name is fitted with an empty clan, so no clan tag is added to the fake
            ' nick.
            Dim shortNickname As String = УместитьИмя_парсер2021(nickName, If(isFakeNameForShow, "", clan), ширинаИмени, nameFont)
            nameFont.Dispose()
            ' Blank 17×21 placeholder. If the vehicle class matches a case below, bmp2 is replaced
            ' by a copy of the class icon. bmp2Blank keeps the original so that both bitmaps are
            ' disposed at the end of the iteration.
            Dim bmp2 As New Bitmap(17, 21)
            Dim bmp2Blank As Bitmap = bmp2

            'картинка звания
            Dim flagSource As String = "flag_" & ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.НацияМашины & ".jpg"
            Dim verticalCorrector As Integer = 2
            If gameplayID = "epic" Then
                'т.к. иконки рангов требуют позиционирования, а у них разный размер, то вместе с иконкой вернем "коэффициент смещения", чтобы верно спозиционировать иконку
                flagSource = ThisReplay.Arena.Gamers(gamerID).ФайлКартинкиЗванияЛФ
                verticalCorrector = 0
            End If
            Dim flag2 As Bitmap = gb.FromSource(flagSource, nf2)

            ' Здоровье
            Dim tmpHP As Integer = ThisReplay.Arena.Gamers(gamerID).Result.ОсталосьЗдоровья
            ' Negative remaining HP is clamped to 0 so it cannot lower the team total.
            If tmpHP < 0 Then tmpHP = 0
            'иконка взвода
            Dim platoonPic As String = ThisReplay.Arena.Gamers(gamerID).КартинкаВзвода
            ' Badge path is the icon of the pref keyed "0" when any prefs exist, otherwise an
            ' empty string.
            Dim badgeIcon As String = If(ThisReplay.Arena.Gamers(gamerID).Badge.Prefs.Count > 0, ThisReplay.Arena.Gamers(gamerID).Badge.Prefs("0").Иконка, "")
            Dim playerRank As String = ThisReplay.Arena.Gamers(gamerID).ТекущийРанг
            'Иконка контура техники
            Dim bmp As Bitmap = gb.FromSource(ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.ФайлКонтурИконкиМашины, nfContour)
            'уровень техники
            Dim lvl As String = ThisReplay.Arena.Gamers(gamerID).Vehicles(vehicleKey).Prefs.УровеньМашины
            ' An empty level becomes "1" through implicit conversion. Any other non-numeric text
            ' makes Convert.ToInt32 throw.
            If lvl = "" Then : lvl = 1 : End If
            Dim nlvl As Integer = Convert.ToInt32(lvl)
            If team = ThisReplay.Author.Team Then 'Таблица с тиммейтами
                'в этой таблице будет н строк: п-номер танка в команде
                DataGridView1.Rows.Add()
                ' Index of the row just added; every cell write below for this player targets it.
                Dim n As Integer = DataGridView1.RowCount - 1

                health1 += tmpHP 'прибавляем к сумме ХП команды ХП участника

                DataGridView1.Item("platoon1", n).Value = platoonPic 'Пишем путь к картинке взвода
                DataGridView1.Item("badge1", n).Value = badgeIcon
                'рисуем ранговый шеврон. Если он есть. Для этого сверяем режим игры
                If режимИгры = СписокРежимов.РанговыйБой Then
                    DataGridView1.Item("rank1", n).Value = playerRank
                End If
                'Хромаем по иконкам типов танков
                Select Case vehicleClass
                    Case "тт"
                        тт1 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_tt_ally_small.png", nf))
                    Case "ст"
                        ст1 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_st_ally_small.png", nf))
                    Case "пт"
                        пт1 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_pt_ally_small.png", nf))
                    Case "лт"
                        лт1 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_lt_ally_small.png", nf))
                    Case "сау"
                        сау1 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_sau_ally_small.png", nf))
                End Select
                'Наносим флаг на итоговую картинку
                Dim outFlag As New Bitmap(100, 21)
                Using gFlag As Graphics = Graphics.FromImage(outFlag)
                    gFlag.DrawImage(flag2, 74, verticalCorrector, flag2.Width, flag2.Height)
                End Using
                'наносим иконку контура на флаг
                If nfContour Then 'если контурная иконка была
                    Using g As Graphics = Graphics.FromImage(outFlag)
                        ' Contour width shrinks to 87.5% and its height is forced to 21, e.g. a
                        ' 160 px wide contour is drawn 140 px wide.
                        Dim currentWidth As Integer = bmp.Width * 0.875
                        g.DrawImage(bmp, 14, 0, currentWidth, 21)
                        g.DrawImage(bmp2, 0, 0, 17, 21)
                    End Using

                End If
                'наносим на флаг уровень
                Dim lvlGraph As Graphics = Graphics.FromImage(outFlag)
                'найдем ширину строки
                Dim q As SizeF = lvlGraph.MeasureString(nlvl, fontCountToHealBadge)
                'найдем координату Х, для которой строка будет вписана по центру табличной ячейки
                Dim xa As Integer = 32 - (q.Width / 2)
                lvlGraph.DrawString(nlvl, fontCountToHealBadge, fontBrush, xa, 6)
                lvlGraph.Dispose()
                'а и, разумеется, рисуем анонимку (если есть)
                If ThisReplay.Arena.RollPrefs.ВБоюЕстьАнонимы Then
                    If ThisReplay.Arena.Gamers(gamerID).АнонимныйНикВлючен Then
                        DataGridView1.Item("anonim_1", n).Value = True
                        Dim ananim_B As New Bitmap(gb.FromSource("ui_battleResult_anonim.png", nf)) 'грузим иконку
                        If nf Then 'и рисуем, если она есть
                            Using gAnonim As Graphics = System.Drawing.Graphics.FromImage(outFlag)
                                gAnonim.DrawImage(ananim_B, 55, 8, ananim_B.Width, ananim_B.Height)
                            End Using
                        End If
                    End If
                End If
                'так-с. Получилась у нас итоговая картинка. Рисуем её.
                DataGridView1.Item("ContourIcon1", n).Value = outFlag

                'пишем ТТХ
                vehicleClass = vehicle
                DataGridView1.Item("Damage", n).Style.ForeColor = textColor
                DataGridView1.Item("ассистFull", n).Style.ForeColor = textColor
                DataGridView1.Item("Xp", n).Style.ForeColor = textColor
                DataGridView1.Item("Frags", n).Style.ForeColor = textColor
                DataGridView1.Item("Sorting", n).Style.ForeColor = textColor
                DataGridView1.Item("stats", n).Style.Font = boldFont
                DataGridView1.Item("eff1", n).Style.Font = boldFont
                ' Stats and efficiency cells start as a grey bold "?".
                DataGridView1.Item("stats", n).Value = "?"
                DataGridView1.Item("eff1", n).Value = "?"
                DataGridView1.Item("stats", n).Style.ForeColor = Color.Gray
                DataGridView1.Item("eff1", n).Style.ForeColor = Color.Gray
                DataGridView1.Item("Sorting", n).Style.BackColor = back_Color
                DataGridView1.Item("stats", n).Style.BackColor = back_Color
                DataGridView1.Item("eff1", n).Style.BackColor = back_Color
                DataGridView1.Item("platoon1pic", n).Style.BackColor = back_Color
                DataGridView1.Item("badge1pic", n).Style.BackColor = back_Color
                DataGridView1.Item("ContourIcon1", n).Style.BackColor = back_Color
                DataGridView1.Item("Frags", n).Style.BackColor = back_Color
                DataGridView1.Item("ассистFull", n).Style.BackColor = back_Color
                DataGridView1.Item("Damage", n).Style.BackColor = back_Color
                DataGridView1.Item("Xp", n).Style.BackColor = back_Color
                DataGridView1.Item("isAlive_1", n).Value = isAlive
                DataGridView1.Item("isTeamKiller1", n).Value = IsTeamKiller
                ' Right-padding to fixed widths makes text sorting match numeric order, e.g. " 9"
                ' sorts below "10" and "   950" below "  1200", because a space sorts before
                ' digits. RSet also cuts anything longer than the width.
                DataGridView1.Item("Sorting", n).Value = RSet(position, 2)
                ' The author's row gets a brown/white position cell and becomes the row recorded
                ' as selected.
                If gamerID = ThisReplay.Author.BattleId Then

                    выбранныйВТаблице_BattleID = gamerID
                    DataGridView1.Item("Sorting", n).Style.BackColor = Color.Brown
                    DataGridView1.Item("Sorting", n).Style.ForeColor = Color.White
                End If
                DataGridView1.Item("Player", n).Value = shortNickname
                DataGridView1.Item("Vehicle", n).Value = vehicleClass
                DataGridView1.Item("Damage", n).Value = RSet(DMG, 6)
                DataGridView1.Item("ассистFull", n).Value = RSet(assistFull, 6)
                DataGridView1.Item("Xp", n).Value = RSet(XP, 6)
                DataGridView1.Item("ID", n).Value = gamerID
                DataGridView1.Item("Frags", n).Value = fregs_correct
                DataGridView1.Item("Frags", n).Style.Font = boldFont
                ' Zero frags are painted in the background colour, so the cell looks empty.
                If fregs_correct = 0 Then : DataGridView1.Item("Frags", n).Style.ForeColor = back_Color : End If
                ' Dead players are struck out and greyed, except rows whose vehicle is
                ' "Наблюдатель".
                If (Not isAlive) And (vehicle <> "Наблюдатель") Then
                    DataGridView1.Item("Player", n).Style.Font = strikeoutFont
                    DataGridView1.Item("Vehicle", n).Style.Font = strikeoutFont
                    DataGridView1.Item("Player", n).Style.ForeColor = deadColor
                    DataGridView1.Item("Vehicle", n).Style.ForeColor = deadColor
                End If


            Else 'Таблица с  противниками

                ' Enemy branch: same data as the ally branch, but written to DataGridView2 with
                ' the icon mirrored.
                DataGridView2.Rows.Add()
                Dim n As Integer = DataGridView2.RowCount - 1
                health2 += tmpHP  'прибавляем к сумме ХП команды ХП участника

                DataGridView2.Item("platoon2", n).Value = platoonPic 'Пишем путь к картинке взвода
                DataGridView2.Item("badge2", n).Value = badgeIcon
                'рисуем ранговый шеврон. Если он есть. Для этого сверяем режим игры
                If режимИгры = СписокРежимов.РанговыйБой Then
                    DataGridView2.Item("rank2", n).Value = playerRank
                End If

                'Иконки контура и тип техники
                Select Case vehicleClass
                    Case "тт"
                        тт2 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_tt_enemy_small.png", nf))
                    Case "ст"
                        ст2 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_st_enemy_small.png", nf))
                    Case "пт"
                        пт2 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_pt_enemy_small.png", nf))
                    Case "лт"
                        лт2 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_lt_enemy_small.png", nf))
                    Case "сау"
                        сау2 += 1
                        bmp2 = New Bitmap(gb.FromSource("ui_battleResult_veh_sau_enemy_small.png", nf))
                End Select
                'Наносим флаг на итоговую картинку
                Dim outFlag As New Bitmap(100, 21)
                Using gFlag As Graphics = Graphics.FromImage(outFlag)
                    gFlag.DrawImage(flag2, 0, verticalCorrector, flag2.Width, flag2.Height)
                End Using
                'наносим иконку контура на флаг
                If nfContour Then 'если контурная иконка была
                    Using g As Graphics = Graphics.FromImage(outFlag)
                        Dim currentWidth As Integer = bmp.Width * 0.875
                        ' The negative width draws the contour flipped horizontally, spanning
                        ' leftward from x 85 so the vehicle faces the other way.
                        g.DrawImage(bmp, 85, 0, -currentWidth, 21)
                        g.DrawImage(bmp2, 83, 0, 17, 21)
                    End Using

                End If
                'наносим на флаг уровень
                Dim lvlGraph As Graphics = Graphics.FromImage(outFlag)
                'найдем ширину строки
                Dim q As SizeF = lvlGraph.MeasureString(nlvl, fontCountToHealBadge)
                'найдем координату Х, для которой строка будет вписана по центру табличной ячейки
                Dim xa As Integer = 68 - (q.Width / 2)
                lvlGraph.DrawString(nlvl, fontCountToHealBadge, fontBrush, xa, 6)
                lvlGraph.Dispose()

                'Наносим на иконку анонимку (если есть)
                If ThisReplay.Arena.RollPrefs.ВБоюЕстьАнонимы Then
                    If ThisReplay.Arena.Gamers(gamerID).АнонимныйНикВлючен Then
                        DataGridView2.Item("anonim_2", n).Value = True
                        Dim ananim_B As New Bitmap(gb.FromSource("ui_battleResult_anonim.png", nf)) 'грузим иконку
                        If nf Then 'и рисуем, если она есть
                            Using gAnonim As Graphics = System.Drawing.Graphics.FromImage(outFlag)
                                gAnonim.DrawImage(ananim_B, 28, 8, ananim_B.Width, ananim_B.Height)
                            End Using
                        End If
                    End If
                End If

                'так-с. Получилась у нас итоговая картинка. Рисуем её.
                DataGridView2.Item("ContourIcon2", n).Value = outFlag
                DataGridView2.Item("ContourIcon2", n).Style.BackColor = back_Color

                ' As in the ally branch, vehicleClass now carries the short vehicle name.
                vehicleClass = vehicle 'пишем ТТХ
                DataGridView2.Item("Damage2", n).Style.ForeColor = textColor
                DataGridView2.Item("ассистFull2", n).Style.ForeColor = textColor
                DataGridView2.Item("Xp2", n).Style.ForeColor = textColor
                DataGridView2.Item("Frags2", n).Style.ForeColor = textColor
                DataGridView2.Item("Sorting2", n).Style.ForeColor = textColor
                DataGridView2.Item("stats2", n).Style.Font = boldFont_2
                DataGridView2.Item("eff2", n).Style.Font = boldFont_2
                DataGridView2.Item("stats2", n).Value = "?"
                DataGridView2.Item("eff2", n).Value = "?"
                DataGridView2.Item("stats2", n).Style.ForeColor = Color.Gray
                DataGridView2.Item("eff2", n).Style.ForeColor = Color.Gray
                DataGridView2.Item("Xp2", n).Style.BackColor = back_Color
                DataGridView2.Item("Damage2", n).Style.BackColor = back_Color
                DataGridView2.Item("ассистFull2", n).Style.BackColor = back_Color
                DataGridView2.Item("Frags2", n).Style.BackColor = back_Color
                DataGridView2.Item("platoon2pic", n).Style.BackColor = back_Color
                DataGridView2.Item("badge2pic", n).Style.BackColor = back_Color
                DataGridView2.Item("eff2", n).Style.BackColor = back_Color
                DataGridView2.Item("stats2", n).Style.BackColor = back_Color
                DataGridView2.Item("Sorting2", n).Style.BackColor = back_Color
                DataGridView2.Item("isAlive_2", n).Value = isAlive
                DataGridView2.Item("isTeamKiller2", n).Value = IsTeamKiller
                ' Same fixed-width padding as the ally grid, so text sorting orders these cells
                ' numerically.
                DataGridView2.Item("Sorting2", n).Value = RSet(position, 2)
                DataGridView2.Item("Player2", n).Value = shortNickname
                DataGridView2.Item("Vehicle2", n).Value = vehicleClass
                DataGridView2.Item("Damage2", n).Value = RSet(DMG, 6)
                DataGridView2.Item("ассистFull2", n).Value = RSet(assistFull, 6)
                DataGridView2.Item("Xp2", n).Value = RSet(XP, 6)
                DataGridView2.Item("ID2", n).Value = gamerID
                DataGridView2.Item("Frags2", n).Value = fregs_correct
                DataGridView2.Item("Frags2", n).Style.Font = boldFont_2
                If fregs_correct = 0 Then : DataGridView2.Item("Frags2", n).Style.ForeColor = back_Color : End If
                If (Not isAlive) And (vehicle <> "Наблюдатель") Then
                    DataGridView2.Item("Player2", n).Style.Font = strikeoutFont_2
                    DataGridView2.Item("Vehicle2", n).Style.Font = strikeoutFont_2
                    DataGridView2.Item("Player2", n).Style.ForeColor = deadColor
                    DataGridView2.Item("Vehicle2", n).Style.ForeColor = deadColor
                End If
            End If
            ' Both references are disposed. When no class matched they point to the same blank
            ' bitmap.
            bmp2.Dispose()
            bmp2Blank.Dispose()
        Next

        'сортируем таблицы по убыванию
        DataGridView1.Sort(DataGridView1.Columns("Damage"), System.ComponentModel.ListSortDirection.Descending)
        DataGridView1.Item("Damage", 0).Style.Font = boldFont
        DataGridView2.Item("Damage2", 0).Style.Font = boldFont_2

        DataGridView1.Sort(DataGridView1.Columns("ассистFull"), System.ComponentModel.ListSortDirection.Descending)
        DataGridView1.Item("ассистFull", 0).Style.Font = boldFont
        DataGridView2.Item("ассистFull2", 0).Style.Font = boldFont_2

        DataGridView1.Sort(DataGridView1.Columns("Xp"), System.ComponentModel.ListSortDirection.Descending)
        DataGridView1.Item("Xp", 0).Style.Font = boldFont
        DataGridView2.Item("Xp2", 0).Style.Font = boldFont_2


        DataGridView1.ClearSelection()
        DataGridView2.ClearSelection()
        ' Team HP totals come from the clamped per-player values summed in the loop.
        LabelHP1.Text = health1 & " hp"
        LabelHP2.Text = health2 & " hp"

        'Подсвечиваем команду, у которой осталось больше здоровья
        If health1 > health2 Then
            LabelHP1.ForeColor = col_4_good
            LabelHP2.ForeColor = col_1_very_bad
        Else
            LabelHP2.ForeColor = col_4_good
            LabelHP1.ForeColor = col_1_very_bad
        End If

        'выводим кол-во танков каждого типа
        LabelTypes1.Text = "ТТ " & тт1 & " шт.    СТ " & ст1 & " шт.    ПТ " & пт1 & " шт.    САУ " & сау1 & " шт.    ЛТ " & лт1 & " шт."
        LabelTypes2.Text = "ТТ " & тт2 & " шт.    СТ " & ст2 & " шт.    ПТ " & пт2 & " шт.    САУ " & сау2 & " шт.    ЛТ " & лт2 & " шт."

        ' Rank chevrons and platoon icons are mutually exclusive, chosen by the same ranked-mode
        ' check used when filling rows. The helpers run after sorting because they walk rows by
        ' their current index.
        If режимИгры = СписокРежимов.РанговыйБой Then
            ПоказатьРанговыеШевроны()
        Else
            ПоказатьИконкиВзводов()
        End If
        ПоказатьБейджи()
        ПодкраситьТимКиллеров()
        ЗафиксироватьКоординатыАнонимов()
    End Sub

    ''' <summary>
    ''' Recolours teamkillers' damage, XP and frags in both grids. The flag is read as a String, so
    ''' a Boolean True stored in the cell compares as "True". Frags compared as "0" stay in the
    ''' background colour set earlier, keeping zero hidden.
    ''' </summary>
    Sub ПодкраситьТимКиллеров()
        Dim fontColorToTimeKillers As Color = Color.FromArgb(0, 200, 226)
        For x As Integer = 0 To DataGridView1.RowCount - 1
            Dim tmpValue As String = DataGridView1.Item("isTeamKiller1", x).Value
            If tmpValue = "True" Then
                DataGridView1.Item("Damage", x).Style.ForeColor = fontColorToTimeKillers
                DataGridView1.Item("Xp", x).Style.ForeColor = fontColorToTimeKillers
                Dim fregs As String = DataGridView1.Item("Frags", x).Value
                If fregs <> "0" Then DataGridView1.Item("Frags", x).Style.ForeColor = fontColorToTimeKillers
            End If
        Next
        For xx As Integer = 0 To DataGridView2.RowCount - 1
            Dim tmpValue As String = DataGridView2.Item("isTeamKiller2", xx).Value
            If tmpValue = "True" Then
                DataGridView2.Item("Damage2", xx).Style.ForeColor = fontColorToTimeKillers
                DataGridView2.Item("Xp2", xx).Style.ForeColor = fontColorToTimeKillers
                Dim fregs As String = DataGridView2.Item("Frags2", xx).Value
                If fregs <> "0" Then DataGridView2.Item("Frags2", xx).Style.ForeColor = fontColorToTimeKillers
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the platoon image paths stored during the fill with bitmaps. An empty path becomes
    ''' a 1×1 bitmap. A loaded image is passed through СместитьИконкуВзвода. A path that failed to
    ''' load is placed as FromSource returned it, without the shift.
    ''' </summary>
    Sub ПоказатьИконкиВзводов()

        Dim platoonIcon As Bitmap : Dim platoonIcon2 As Bitmap
        Dim nf As Boolean : Dim nf2 As Boolean

        Dim gg As New Cls_GetBitmap
        For x As Integer = 0 To DataGridView1.RowCount - 1
            Dim platoonName As String = DataGridView1.Item("platoon1", x).Value
            platoonIcon = If(platoonName.Count > 0, gg.FromSource(platoonName, nf), New Bitmap(1, 1))
            ' nf is not reset between rows and is set only when FromSource runs. The length check
            ' stops a True left over from an earlier row from applying to an empty path.
            If nf AndAlso platoonName.Count > 0 Then
                DataGridView1.Item("platoon1pic", x).Value = СместитьИконкуВзвода(platoonIcon)
            Else
                DataGridView1.Item("platoon1pic", x).Value = platoonIcon
            End If
        Next

        For x As Integer = 0 To DataGridView2.RowCount - 1
            Dim platoonName As String = DataGridView2.Item("platoon2", x).Value
            ' Enemy grid, same rules: nf2 likewise carries over between rows, so the length check
            ' is needed here too.
            platoonIcon2 = If(platoonName.Count > 0, gg.FromSource(platoonName, nf2), New Bitmap(1, 1))
            If nf2 AndAlso platoonName.Count > 0 Then
                DataGridView2.Item("platoon2pic", x).Value = СместитьИконкуВзвода(platoonIcon2)
            Else
                DataGridView2.Item("platoon2pic", x).Value = platoonIcon2
            End If
        Next

    End Sub


#End Region

End Class
