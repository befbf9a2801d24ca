' Builds a text summary of the replays currently visible in the grid, then renders it as a bitmap
' for Frm_SummaryAndAverage. A single pass over the grid's DefaultView fills three accumulators:
' per-vehicle records keyed by the CompDescr column (WN8 input), one pooled record (EFF input),
' and CurrentResults sums. Only random-mode rows feed the first two; CurrentResults takes every
' visible row. The rows are then turned into OneStringOfResults entries, padded into fixed-width
' columns and drawn in Courier New, with the WN8 and EFF values overdrawn in rating colours.
Imports System.Management
Imports System.Text

Partial Public Class Frm_ReplaysManager
    Inherits Form

    ''' <summary>
    ''' The result reflects the grid's DefaultView at the moment of the call, so it has to be called
    ''' again after the filter, sort or rows change.
    ''' </summary>
    Sub CalculateAverageSummary()

        ' All four shared accumulators are reset first, so totals from a previous call cannot leak
        ' into this one.
        CurrentResults = New SummaryResults
        StringsOfCurrentResults.Clear()
        ResultsFor_WN8_Calculation.Clear()
        ResultsFor_EFF_Calculation = New Cls_MiniStatistics

        Dim AllTankTypes As New List(Of String)
        ' Overwritten by each random-mode row, so after the loop it holds the level of the last
        ' such row in view order; it stays "0" when there are none.
        Dim LastVehicleLevel As String = "0"

        ' Y pixel offsets where the coloured WN8 and EFF values are repainted. Each row inserted
        ' above them in the table moves both down by 14.
        Dim LineWithWN8 As Integer = 57
        Dim LineWithEFF As Integer = 71

        ' Walks the DefaultView of the table in the grid (collection or favourites), so the current
        ' filter and sort decide which rows are counted.
        For VR = 0 To ТаблицаВГриде().DefaultView.Count - 1
            ' DefaultView yields DataRowView items, and .Row maps each one back to the underlying
            ' DataRow so columns can be read by name.
            Dim VirRow As DataRow = ТаблицаВГриде().DefaultView.Item(VR).Row

            ' Only random-mode battles reach the WN8 and EFF statistics; the CurrentResults sums
            ' further down run for every visible row.
            If CBool(VirRow(ColumnNames.Roll_FromRandomMode)) Then

                Dim CurrTank_CompDescr As String = CStr(VirRow(ColumnNames.RollTypeCompDescr))
                LastVehicleLevel = CStr(VirRow(ColumnNames.Roll_VehicleLevel))

                ' Distinct vehicle identifiers; their count later decides whether the
                ' assist-for-marks total survives.
                If Not AllTankTypes.Contains(CurrTank_CompDescr) Then AllTankTypes.Add(CurrTank_CompDescr)

                Dim ContainsKey_WN8 As Boolean = ResultsFor_WN8_Calculation.ContainsKey(CurrTank_CompDescr)

                ' The first battle of a vehicle creates its record with battles = 1 and this row's
                ' values. Later battles of the same vehicle add onto that record.
                If Not ContainsKey_WN8 Then
                    Dim NewStat As New Cls_MiniStatistics With {
                    .battles = 1,
                    .capture_points = CInt(VirRow(ColumnNames.ResultCapturePoints)),
                    .damage_dealt = CInt(VirRow(ColumnNames.ResultDamage)),
                    .dropped_capture_points = CInt(VirRow(ColumnNames.ResultDroppedCapturePoints)),
                    .frags = CInt(VirRow(ColumnNames.ResultFrags)),
                    .spotted = CInt(VirRow(ColumnNames.ResultSpotted)),
                    .tank_id = CurrTank_CompDescr,
                    .vehicleLevel = CInt(VirRow(ColumnNames.Roll_VehicleLevel)),
                    .vehicleType = CStr(VirRow(ColumnNames.Roll_Vehicle)),
                    .wins = If(CBool(VirRow(ColumnNames.ResultItsWin)), 1, 0)
                }
                    ResultsFor_WN8_Calculation.Add(CurrTank_CompDescr, NewStat)
                Else
                    If ContainsKey_WN8 Then
                        With ResultsFor_WN8_Calculation.Item(CurrTank_CompDescr)
                            .battles += 1
                            ' The cell values are Objects added directly and converted at run
                            ' time, so a DBNull or non-numeric cell throws here rather than being
                            ' skipped.
                            .capture_points += VirRow(ColumnNames.ResultCapturePoints)
                            .damage_dealt += VirRow(ColumnNames.ResultDamage)
                            .dropped_capture_points += VirRow(ColumnNames.ResultDroppedCapturePoints)
                            .frags += VirRow(ColumnNames.ResultFrags)
                            .spotted += VirRow(ColumnNames.ResultSpotted)
                        End With
                        ResultsFor_WN8_Calculation.Item(CurrTank_CompDescr).tank_id = CurrTank_CompDescr
                        ' The level is accumulated like the other counters, not overwritten: three
                        ' battles in a tier 8 vehicle leave vehicleLevel = 24 next to battles = 3.
                        ResultsFor_WN8_Calculation.Item(CurrTank_CompDescr).vehicleLevel += VirRow(ColumnNames.Roll_VehicleLevel)
                        ResultsFor_WN8_Calculation.Item(CurrTank_CompDescr).vehicleType = CStr(VirRow(ColumnNames.Roll_Vehicle))
                        ResultsFor_WN8_Calculation.Item(CurrTank_CompDescr).wins += If(CBool(VirRow(ColumnNames.ResultItsWin)), 1, 0)
                    End If
                End If

                ' EFF uses one pooled record across all random-mode rows, whatever the vehicle.
                ' For example, one tier 6 and one tier 8 battle give battles = 2 and vehicleLevel
                ' = 14, with tank_id and vehicleType never set.
                With ResultsFor_EFF_Calculation
                    .battles += 1
                    .capture_points += VirRow(ColumnNames.ResultCapturePoints)
                    .damage_dealt += VirRow(ColumnNames.ResultDamage)
                    .dropped_capture_points += VirRow(ColumnNames.ResultDroppedCapturePoints)
                    .frags += VirRow(ColumnNames.ResultFrags)
                    .spotted += VirRow(ColumnNames.ResultSpotted)
                    .vehicleLevel += VirRow(ColumnNames.Roll_VehicleLevel)
                    .wins += If(CBool(VirRow(ColumnNames.ResultItsWin)), 1, 0)
                End With

            End If
            ' Runs for every visible row, random-mode or not, so these totals can cover more
            ' battles than the WN8/EFF records.
            With CurrentResults
                .AssistForMarks_Summ += VirRow(ColumnNames.ResultAssistForMarks)
                .AssistRadio_Summ += VirRow(ColumnNames.ResultAssistRadio)
                .AssistStun_Summ += VirRow(ColumnNames.ResultAssistStun)
                .AssistTracks_Summ += VirRow(ColumnNames.ResultAssistTracks)
                .CleanMoney_Summ += VirRow(ColumnNames.ResultCleanMoney)
                .CleanXp_Summ += VirRow(ColumnNames.ResultCleanXp)
                .Crystal_Summ += VirRow(ColumnNames.ResultCrystal)
                .DamageBlock_Summ += VirRow(ColumnNames.ResultDamageBlock)
                .Damage_Summ += VirRow(ColumnNames.ResultDamage)
                .Frags_Summ += VirRow(ColumnNames.ResultFrags)
                .FullXp_Summ += VirRow(ColumnNames.ResultFullXp)
                .Gold_Summ += VirRow(ColumnNames.ResultGold)
                .Spotted_Summ += VirRow(ColumnNames.ResultSpotted)

                .VehicleLevel_Summ += VirRow(ColumnNames.Roll_VehicleLevel)
                .BattleLenSec_Summ += VirRow(ColumnNames.Roll_BattleLenSec)

                .IsAlive_Summ += VirRow(ColumnNames.AuthorIsAlive)
                If CBool(VirRow(ColumnNames.ResultItsWin)) Then .Victories_Summ += 1
            End With
        Next

        ' Помощь к отметке учитывается только для одного типа техники уровня 5 и выше
        If Not (AllTankTypes.Count = 1 AndAlso LastVehicleLevel.Count <> 0 AndAlso Convert.ToInt32(LastVehicleLevel) >= 5) Then
            CurrentResults.AssistForMarks_Summ = 0
        End If

        ' Counts all visible rows and is shown as the "of N" figure in the victories and survival
        ' rows.
        CurrentResults.RowsCounter = ТаблицаВГриде().DefaultView.Count

        Dim StatsCalculator As New Cls_WR_StatisticsCalculator
        ' True only if at least one random-mode row was seen. Otherwise both ratings stay 0 and
        ' the WN8 and EFF lines are left out of the text.
        Dim IsExistsForWN8 As Boolean = ResultsFor_WN8_Calculation.Keys.Count > 0
        Dim EffForSeries As Integer = If(IsExistsForWN8, StatsCalculator.ПолучитьРейтингEFFдляСерииБоёв_2022(ResultsFor_EFF_Calculation), 0)
        Dim Wn8ForSeries As Integer = If(IsExistsForWN8, StatsCalculator.ПолучитьРейтингWN8дляСерииБоёв_2022(ResultsFor_WN8_Calculation), 0)

        ' A row with an empty Name falls through the layout select below and keeps the dashed
        ' HeadLine, so blank entries become separator lines.
        StringsOfCurrentResults.Add(New OneStringOfResults)

        ' Шапка таблицы
        Dim MainHead As New OneStringOfResults With {.Name = "Показатель", .Aver = "Среднее", .Summ = "Всего"}
        StringsOfCurrentResults.Add(MainHead)

        ' Пустая строка после шапки
        StringsOfCurrentResults.Add(New OneStringOfResults)

        ' Средний процент побед и общее количество побед
        Dim Str_Victories As OneStringOfResults = New OneStringOfResults With {.Name = "Победы", .Aver = ДробноеВстроку(CurrentResults.Victories_Percent, True), .Summ = СуммуВСтроку(CurrentResults.Victories_Summ) & " из " & Trim(СуммуВСтроку(CurrentResults.RowsCounter))}
        StringsOfCurrentResults.Add(Str_Victories)

        ' Выживаемость
        Dim Str_Alives As OneStringOfResults = New OneStringOfResults With {.Name = "Выживаемость", .Aver = ДробноеВстроку(CurrentResults.IsAlive_Percent, True), .Summ = СуммуВСтроку(CurrentResults.IsAlive_Summ) & " из " & Trim(СуммуВСтроку(CurrentResults.RowsCounter))}
        StringsOfCurrentResults.Add(Str_Alives)

        ' Moves the colour offsets down past the victories and survival rows that now sit above
        ' WN8 and EFF.
        LineWithWN8 += 14
        LineWithEFF += 14

        ' Optional row; when present it pushes the WN8 and EFF lines down one more 14-pixel step.
        If CurrentResults.AssistForMarks_Summ > 0 Then
            Dim Str_AssistForMarks As OneStringOfResults = New OneStringOfResults With {.Name = "Урон к отметке", .Aver = ДробноеВстроку(CurrentResults.AssistForMarks_Average, False), .Summ = СуммуВСтроку(CurrentResults.AssistForMarks_Summ)}
            StringsOfCurrentResults.Add(Str_AssistForMarks)
            LineWithWN8 += 14
            LineWithEFF += 14
        End If

        ' Рейтинг WN8 и рейтинг EFF для серии боёв
        Dim Str_WN8 As OneStringOfResults = New OneStringOfResults With {.Name = "WN8", .Aver = ДробноеВстроку(Wn8ForSeries, False)}
        StringsOfCurrentResults.Add(Str_WN8)
        Dim Str_EFF As OneStringOfResults = New OneStringOfResults With {.Name = "EFF", .Aver = ДробноеВстроку(EffForSeries, False)}
        StringsOfCurrentResults.Add(Str_EFF)

        '"Средние - уничтожено"// "Всего - уничтожено"
        Dim Str_Frags As OneStringOfResults = New OneStringOfResults With {.Name = "Уничтожено (фраги)", .Aver = ДробноеВстроку(CurrentResults.Frags_Average, False), .Summ = СуммуВСтроку(CurrentResults.Frags_Summ)}
        StringsOfCurrentResults.Add(Str_Frags)

        'Средний урон - нанесено// "Всего - урон нанесено"
        Dim Str_Damage As OneStringOfResults = New OneStringOfResults With {.Name = "Урон, нанесено", .Aver = ДробноеВстроку(CurrentResults.Damage_Average, False), .Summ = СуммуВСтроку(CurrentResults.Damage_Summ)}
        StringsOfCurrentResults.Add(Str_Damage)

        'Средний урон - натанковано// "Всего - урон натанковано"
        Dim Str_DamageBlock As OneStringOfResults = New OneStringOfResults With {.Name = "Натанковано", .Aver = ДробноеВстроку(CurrentResults.DamageBlock_Average, False), .Summ = СуммуВСтроку(CurrentResults.DamageBlock_Summ)}
        StringsOfCurrentResults.Add(Str_DamageBlock)

        'Средний урон - насвечено// "Всего - урон насвечено"
        Dim Str_DamageAssistRadio As OneStringOfResults = New OneStringOfResults With {.Name = "Урон, насвечено", .Aver = ДробноеВстроку(CurrentResults.AssistRadio_Average, False), .Summ = СуммуВСтроку(CurrentResults.AssistRadio_Summ)}
        StringsOfCurrentResults.Add(Str_DamageAssistRadio)

        'Средний урон - натрекано// "Всего - урон натрекано"
        Dim Str_DamageAssistTracks As OneStringOfResults = New OneStringOfResults With {.Name = "Урон, нагуслено", .Aver = ДробноеВстроку(CurrentResults.AssistTracks_Average, False), .Summ = СуммуВСтроку(CurrentResults.AssistTracks_Summ)}
        StringsOfCurrentResults.Add(Str_DamageAssistTracks)

        'Средний урон - оглушено // "Всего - урон оглушено"
        Dim Str_DamageAssistStun As OneStringOfResults = New OneStringOfResults With {.Name = "Урон, оглушено", .Aver = ДробноеВстроку(CurrentResults.AssistStun_Average, False), .Summ = СуммуВСтроку(CurrentResults.AssistStun_Summ)}
        StringsOfCurrentResults.Add(Str_DamageAssistStun)

        ' Средний опыт - обнаружено// "Всего - опыт обнаружено"
        Dim Str_Spotted As OneStringOfResults = New OneStringOfResults With {.Name = "Обнаружено", .Aver = ДробноеВстроку(CurrentResults.Spotted_Average, False), .Summ = СуммуВСтроку(CurrentResults.Spotted_Summ)}
        StringsOfCurrentResults.Add(Str_Spotted)

        ' Средний (полный) опыт// "Всего - (полный) опыт"
        Dim Str_FullXp As OneStringOfResults = New OneStringOfResults With {.Name = "Опыт", .Aver = ДробноеВстроку(CurrentResults.FullXp_Average, False), .Summ = СуммуВСтроку(CurrentResults.FullXp_Summ)}
        StringsOfCurrentResults.Add(Str_FullXp)

        ' Средний опыт - чистый // "Всего - опыт чистый"
        Dim Str_CleanXp As OneStringOfResults = New OneStringOfResults With {.Name = "Чистый опыт", .Aver = ДробноеВстроку(CurrentResults.CleanXp_Average, False), .Summ = СуммуВСтроку(CurrentResults.CleanXp_Summ)}
        StringsOfCurrentResults.Add(Str_CleanXp)

        ' Доход - чистый серебро// "Всего - чистый доход (серебро)"
        Dim Str_CleanMoney As OneStringOfResults = New OneStringOfResults With {.Name = "Доход (серебро)", .Aver = ДробноеВстроку(CurrentResults.CleanMoney_Average, False), .Summ = СуммуВСтроку(CurrentResults.CleanMoney_Summ)}
        StringsOfCurrentResults.Add(Str_CleanMoney)

        ' Кристаллы// "Всего - кристаллы"
        Dim Str_Crystal As OneStringOfResults = New OneStringOfResults With {.Name = "Боны", .Aver = ДробноеВстроку(CurrentResults.Crystal_Average, False), .Summ = СуммуВСтроку(CurrentResults.Crystal_Summ)}
        StringsOfCurrentResults.Add(Str_Crystal)

        ' Золото// "Всего - золото"
        Dim Str_Gold As OneStringOfResults = New OneStringOfResults With {.Name = "Золото", .Aver = ДробноеВстроку(CurrentResults.Gold_Average, False), .Summ = СуммуВСтроку(CurrentResults.Gold_Summ)}
        StringsOfCurrentResults.Add(Str_Gold)

        ' Средний уровень техники
        Dim Str_VehicleLevel As OneStringOfResults = New OneStringOfResults With {.Name = "Уровень техники", .Aver = ДробноеВстроку(CurrentResults.VehicleLevel_Average, False)}
        StringsOfCurrentResults.Add(Str_VehicleLevel)

        ' Время в боях и в ожидании
        StringsOfCurrentResults.Add(New OneStringOfResults)
        Dim TextInBattles As String = "Проведено в боях"
        Dim TextInQueue As String = "В ожидании боя"

        ' Время в боях
        Dim InBattle As Integer = CurrentResults.BattleLenSec_Summ / 60 'В чистых минутах
        Dim InHour As Integer = Math.Floor(InBattle / 60)
        InBattle -= InHour * 60
        Dim d_InBattle As New OneStringOfResults With {.Name = TextInBattles, .Summ = СуммуВСтроку(InHour), .Aver = CStr(InBattle)}
        StringsOfCurrentResults.Add(d_InBattle)

        ' Время в ожидании
        ' Грубая прикидка на ожидание боя исходя из среднего времени ожидания почти половины рандомных боёв европейских серверов
        InBattle = ТаблицаВГриде().DefaultView.Count * 0.5
        InHour = Math.Floor(InBattle / 60)
        InBattle -= InHour * 60
        Dim d_InQueue As New OneStringOfResults With {.Name = TextInQueue, .Summ = СуммуВСтроку(InHour), .Aver = CStr(InBattle)}
        StringsOfCurrentResults.Add(d_InQueue)

        StringsOfCurrentResults.Add(New OneStringOfResults)

        ' Column widths are the longest Name, Aver and Summ among rows with a non-empty Name;
        ' HasAver and HasSumm exclude columns a row does not fill. Each width then gets one extra
        ' character of padding.
        Dim Length_Title As Integer = 0
        Dim Length_Summ As Integer = 0
        Dim Length_aver As Integer = 0
        For Each OneStr In StringsOfCurrentResults
            Dim tempLength As Integer = OneStr.Name.Count
            If tempLength > 0 Then
                If tempLength > Length_Title Then Length_Title = tempLength
                If OneStr.HasAver Then
                    tempLength = OneStr.Aver.Count
                    If tempLength > Length_aver Then Length_aver = tempLength
                End If
                If OneStr.HasSumm Then
                    tempLength = OneStr.Summ.Count
                    If tempLength > Length_Summ Then Length_Summ = tempLength
                End If
            End If
        Next

        Length_Title += 1
        Length_Summ += 1
        Length_aver += 1

        ' A dash run as wide as the three columns plus 7, used as every row's default text and
        ' therefore as the separator line.
        Dim HeadLine As String = Replace(Space(Length_Title + Length_Summ + Length_aver + 7), " ", "-")

        Dim WN8_String As String = ""
        Dim EFF_String As String = ""
        Dim MainStr As New StringBuilder
        For Each OneStr In StringsOfCurrentResults
            Dim CurrStr As String = HeadLine

            Select Case OneStr.Name
                Case TextInBattles ' "Проведено в боях"
                    CurrStr = ВыровнятьСтрокуВправоНаДлину(OneStr.Name, Length_Title, False)
                    ' The hours part is dropped when Summ is " 0". If no hours are shown, the
                    ' minutes are "0" and rows are visible, a message is printed in place of a
                    ' time.
                    Dim NewSumm As String = If(OneStr.Summ <> " 0", OneStr.Summ & GetTimesName.ForHours(OneStr.Summ), "")
                    Dim NewAver As String = If(NewSumm <> "", OneStr.Aver & GetTimesName.ForMinutes(OneStr.Aver), If(OneStr.Aver = "0" AndAlso ТаблицаВГриде().DefaultView.Count > 0, "Переиндексируйте!", OneStr.Aver & GetTimesName.ForMinutes(OneStr.Aver)))
                    CurrStr &= ВыровнятьСтрокуВправоНаДлину(NewSumm & NewAver, Length_aver + Length_Summ + 2, True)

                Case TextInQueue ' "В ожидании боя"
                    CurrStr = ВыровнятьСтрокуВправоНаДлину(OneStr.Name, Length_Title, False)
                    Dim NewSumm As String = If(OneStr.Summ <> " 0", OneStr.Summ & GetTimesName.ForHours(OneStr.Summ), "")
                    ' Unlike the battle-time row, the queue row always prints its minutes, even
                    ' when they are 0.
                    CurrStr &= ВыровнятьСтрокуВправоНаДлину(NewSumm & OneStr.Aver & GetTimesName.ForMinutes(OneStr.Aver), Length_aver + Length_Summ + 2, True)

                Case ""
                    ' Пропуск пустой строки
                Case Else
                    ' Ordinary rows are name, average and sum, each padded to its column width.
                    CurrStr = ВыровнятьСтрокуВправоНаДлину(OneStr.Name, Length_Title, False)
                    CurrStr &= ВыровнятьСтрокуВправоНаДлину(OneStr.Aver, Length_aver, False)
                    CurrStr &= ВыровнятьСтрокуВправоНаДлину(OneStr.Summ, Length_Summ, True)
            End Select

            ' WN8 and EFF lines are also kept aside so their values can be recoloured, and they
            ' are emitted only when ratings exist. Every other line is trimmed and appended.
            Select Case OneStr.Name
                Case "WN8"
                    If IsExistsForWN8 Then
                        WN8_String = CurrStr
                        MainStr.AppendLine(Trim(CurrStr))
                    End If

                Case "EFF"
                    If IsExistsForWN8 Then
                        EFF_String = CurrStr
                        MainStr.AppendLine(Trim(CurrStr))
                    End If

                Case Else
                    MainStr.AppendLine(Trim(CurrStr))
            End Select
        Next

        ' EmptyWN8 is the WN8 line with the label and separators turned into spaces, leaving only
        ' the value at its column position for the coloured overdraw.
        Dim EmptyWN8 As String = Replace(WN8_String, "WN8", " ")
        EmptyWN8 = Replace(EmptyWN8, "|", " ")

        Dim EmptyEFF As String = Replace(EFF_String, "EFF", " ")
        EmptyEFF = Replace(EmptyEFF, "|", " ")

        Dim NewString As String = MainStr.ToString

        If IsExistsForWN8 Then
            Dim OldString As String = Trim(WN8_String)
            ' In the text itself, the value part of the WN8 line is replaced by spaces of equal
            ' length. The grey pass then shows only the label, and the coloured pass fills the
            ' gap.
            Dim NewStr As String = Trim(Replace(WN8_String, Trim(EmptyWN8), Space(Trim(EmptyWN8).Count)))
            NewString = Replace(NewString, OldString, NewStr)

            OldString = Trim(EFF_String)
            NewStr = Trim(Replace(EFF_String, Trim(EmptyEFF), Space(Trim(EmptyEFF).Count)))
            NewString = Replace(NewString, OldString, NewStr)
        End If

        ' This first 500x500 bitmap exists only to obtain a Graphics for MeasureString. It is
        ' disposed and replaced by one sized to the text plus 10 pixels, a 5-pixel margin matching
        ' the DrawString origin.
        Dim BMP As New Bitmap(500, 500)
        Dim GPH = System.Drawing.Graphics.FromImage(BMP)
        Dim BaseB As New SolidBrush(Color.FromArgb(25, 23, 17))
        GPH.FillRectangle(BaseB, 0, 0, BMP.Width, BMP.Height)
        Dim MainFont As New Font("Courier New", 9, FontStyle.Bold)
        Dim Size As SizeF = GPH.MeasureString(NewString, MainFont)

        Dim NewWidth As Integer = Size.Width + 10
        Dim NewHeigth As Integer = Size.Height + 10

        GPH.Dispose()
        BMP.Dispose()
        BMP = New Bitmap(NewWidth, NewHeigth)
        GPH = System.Drawing.Graphics.FromImage(BMP)
        GPH.FillRectangle(BaseB, 0, 0, BMP.Width, BMP.Height)

        Dim TextColor As Color = Color.FromArgb(200, 200, 200)
        Dim TextBrush As New SolidBrush(TextColor)
        GPH.DrawString(NewString, MainFont, TextBrush, 5, 5)

        If IsExistsForWN8 Then
            ' Colours come from the calculator's rating-to-colour methods. The Using blocks
            ' dispose each brush right after its single draw.
            Using WN8Brush As New SolidBrush(StatsCalculator.SetWN8color(Wn8ForSeries))
                GPH.DrawString(EmptyWN8, MainFont, WN8Brush, 12, LineWithWN8)
            End Using
            Using EFFBrush As New SolidBrush(StatsCalculator.SetEFcolor(EffForSeries))
                GPH.DrawString(EmptyEFF, MainFont, EFFBrush, 12, LineWithEFF)
            End Using

        End If

        Dim BorderColor As Color = Color.FromArgb(60, 58, 48)
        Dim BorderWidth As Integer = BMP.Width
        Dim BorderHeight As Integer = BMP.Height
        Dim BorderB As New SolidBrush(BorderColor)

        ' Four strips draw a one-pixel frame along the left, top, right and bottom edges of the
        ' final bitmap.
        GPH.FillRectangle(BorderB, 0, 0, 1, BorderHeight)
        GPH.FillRectangle(BorderB, 0, 0, BorderWidth, 1)
        GPH.FillRectangle(BorderB, BorderWidth - 1, 0, 1, BorderHeight)
        GPH.FillRectangle(BorderB, 0, BorderHeight - 1, BorderWidth, BorderHeight)

        GPH.Dispose()
        BorderB.Dispose()
        TextBrush.Dispose()
        BaseB.Dispose()
        MainFont.Dispose()

        ' The old background is disposed only after the new one is installed and only if it is a
        ' different object. The form is then resized to the bitmap.
        Dim OldImage As Image = Frm_SummaryAndAverage.BackgroundImage
        Frm_SummaryAndAverage.BackgroundImage = BMP
        If OldImage IsNot Nothing AndAlso OldImage IsNot BMP Then OldImage.Dispose()
        Frm_SummaryAndAverage.Width = BMP.Width
        Frm_SummaryAndAverage.Height = BMP.Height
    End Sub
End Class
