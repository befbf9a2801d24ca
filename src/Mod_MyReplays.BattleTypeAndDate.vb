' Derives battle details for the replay held in ThisReplay and writes them into ThisReplay.Arena:
' the mode and event for one mode family, the battle type and team tasks, the anonymous-player
' flag, the nations in a historical battle, the replay timestamps and the per-team bobInfo codes.
' Every routine reads shared current-replay state (CommonTags, Arena, ClientVersion,
' ReplayObjects(0)), so those must be filled before these run. Problems go into
' ThisReplay.EnrichErrors rather than being thrown. ПроверитьРежимНомер_9 tries the vehicle, then
' the map, then the client version, with ЗаписатьСобытие recording the event as a side effect.
Partial Module Mod_MyReplays

#Region "Обогащение основными значениями_1"

    ''' <summary>
    ''' Each stage runs only while режимИгры is still "". A non-empty value passed in by the caller
    ''' therefore skips every lookup and the fallback error.
    ''' </summary>
    Public Sub ПроверитьРежимНомер_9(ByRef режимИгры As String, ByVal датаРеплея As String)
        Dim playerVehicle As String = ThisReplay.CommonTags("playerVehicle")
        Select Case playerVehicle
            Case "germany-Karl"
                режимИгры = ЗаписатьСобытие(СписокРежимов.Лабиринт_2014)
            Case "ussr-T62A_sport"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ФутбольныеБаталии_2014)
            Case "usa-M24_Chaffee_GT"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ТанковыеГонки_2014)

            Case "ussr-R00_Sfera"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ТемнаяСторонаЛуны_2016)
            Case "ussr-R87_T62A_sport"
                ' датаРеплея must convert with CDbl, which throws on non-numeric text. Values
                ' below the threshold give ФутбольныйМатч_2016, and equal or greater values give
                ' ТанковыйФутбол_2018.
                If CDbl(датаРеплея) < 20180601030000 Then
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ФутбольныйМатч_2016)
                Else
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ТанковыйФутбол_2018)
                End If
            Case "uk-GB90_Lanchester_Armored_Car"
                режимИгры = ЗаписатьСобытие(СписокРежимов.Конвой_2016)

            ' These two vehicles assign the mode directly and set Событие to a fixed label, so the
            ' recorded event differs from the mode value. The other vehicle cases record the mode
            ' itself through ЗаписатьСобытие.
            Case "france-F80_FCM_F1_Mle1940_HE2017"
                режимИгры = СписокРежимов.ВечнаяБитва_2017
                ThisReplay.Arena.RollPrefs.Событие = "Halloween 2017"

            Case "france-F77_FCM_2C_HE2017"
                режимИгры = СписокРежимов.ВечнаяБитва_2017
                ThisReplay.Arena.RollPrefs.Событие = "Halloween 2017"

            Case "france-F88_AMX_13_105_sport"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ТанковыйФутбол_2018)
            Case "germany-G56_E-100_sport"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ТанковыйФутбол_2018)
            Case "ussr-R101_MT25_Halloween"
                режимИгры = ЗаписатьСобытие(СписокРежимов.ТёмныйФронт_2018)

            Case "germany-G62_Roket_Sturmtiger"
                режимИгры = ЗаписатьСобытие(СписокРежимов.КрадущийсяТигр_2020)
        End Select

        ' Map names are checked only when no vehicle matched. Several maps map to the same mode,
        ' for example any of the five "_se" maps gives ПоследнийРубеж_2019.
        If режимИгры = "" Then
            Dim mapName As String = ThisReplay.CommonTags("mapName")
            Select Case mapName
                Case "109_battlecity_ny"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ЗимняяБитва_2015)
                Case "05_prohorovka_se"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ПоследнийРубеж_2019)
                Case "06_ensk_se"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ПоследнийРубеж_2019)
                Case "28_desert_se"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ПоследнийРубеж_2019)
                Case "36_fishing_bay_se"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ПоследнийРубеж_2019)
                Case "99_poland_se"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ПоследнийРубеж_2019)

                Case "102_race"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.БольшиеГонки_2019)

                Case "95_lost_city_ctf_h19"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.Мирный13_2020)

                Case "220_br_normandy"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.КоролевскаяБитва)

                Case "08_ruinberg_hw22"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ТыквенныйПереполох)
                Case "11_murovanka_hw22"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ТыквенныйПереполох)
                Case "99_poland_hw22"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ТыквенныйПереполох)
                Case "114_czech_hw22"
                    режимИгры = ЗаписатьСобытие(СписокРежимов.ТыквенныйПереполох)
            End Select
        End If

        ' This is the last lookup, keyed on ClientVersion.ForPlay. It sets the mode without
        ' touching Событие, so no event is recorded for these replays.
        If режимИгры = "" Then
            Select Case ThisReplay.ClientVersion.ForPlay
                Case "0.9.8"
                    режимИгры = СписокРежимов.БойДоПоследнего
                Case "0.9.8.1"
                    режимИгры = СписокРежимов.БойДоПоследнего
                Case "0.9.9"
                    режимИгры = СписокРежимов.БойДоПоследнего
                Case "0.9.10"
                    режимИгры = СписокРежимов.БойДоПоследнего
                Case "0.9.12"
                    режимИгры = СписокРежимов.БойДоПоследнего
                Case "0.9.13"
                    режимИгры = СписокРежимов.БойДоПоследнего

                Case "0.10.0"
                    режимИгры = СписокРежимов.БойДоПоследнего
            End Select
        End If

        ' The marker string plus the EnrichErrors entry let later code tell that no rule matched.
        If режимИгры = "" Then
            режимИгры = "UNKNOWN MODE 9"
            ThisReplay.EnrichErrors.Add("Неизвестный режим 9")
        End If
    End Sub
    ''' <summary>
    ''' Returns its argument unchanged, so a caller can assign the mode and record the event in one
    ''' expression. Any earlier Событие value is overwritten.
    ''' </summary>
    Public Function ЗаписатьСобытие(ByVal событие As String) As String
        ThisReplay.Arena.RollPrefs.Событие = событие
        ЗаписатьСобытие = событие
    End Function

    ''' <summary>
    ''' When the tag is absent, gameplayID defaults to "ctf". That value is stored in RollPrefs
    ''' before the lookup, so the default is what gets saved.
    ''' </summary>
    Public Sub Вычислить_ТипБоя()
        Dim gameplayID As String = If(ThisReplay.CommonTags.ContainsKey("gameplayID"), ThisReplay.CommonTags("gameplayID"), "ctf")
        ThisReplay.Arena.RollPrefs.GameplayID = gameplayID

        Dim getWotData As New Cls_GetWotData
        Dim typeRollListRow As String = getWotData.ПолучитьСтрокуОписанийТипаБоя(gameplayID, ThisReplay.ClientVersion.ForTankIcon)
        ' An empty lookup row triggers substitutes. sandbox, bootcamp and maps_training reuse the
        ' ctf row, and comp7 reuses the domination row. leviathan sets ВидБоя directly and leaves
        ' the row empty. Any other id is logged, with a UI-visible error only in ForUI read mode.
        If typeRollListRow.Count() = 0 Then
            If gameplayID = "sandbox" Then
                typeRollListRow = getWotData.ПолучитьСтрокуОписанийТипаБоя("ctf", ThisReplay.ClientVersion.ForTankIcon)
            ElseIf gameplayID = "bootcamp" Then
                typeRollListRow = getWotData.ПолучитьСтрокуОписанийТипаБоя("ctf", ThisReplay.ClientVersion.ForTankIcon)
            ElseIf gameplayID = "maps_training" Then
                typeRollListRow = getWotData.ПолучитьСтрокуОписанийТипаБоя("ctf", ThisReplay.ClientVersion.ForTankIcon)
            ElseIf gameplayID = "comp7" Then
                typeRollListRow = getWotData.ПолучитьСтрокуОписанийТипаБоя("domination", ThisReplay.ClientVersion.ForTankIcon)
            ElseIf gameplayID = "leviathan" Then
                ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.СЛевиафаном
            Else
                ThisReplay.EnrichErrors.Add("Не могу вычислить тип боя")
                If ThisReplay.FileOnHdd.ReadMode = GlobalPref.ReadModes.ForUI Then
                    ThisReplay.AddError(NameOf(Вычислить_ТипБоя), $"Не могу вычислить тип боя: ""{gameplayID}""")
                End If
            End If
        End If

        ' Split on an empty string returns one empty element, so the row is always treated as
        ' having at least a first field.
        Dim typeRollListItems As String() = Split(typeRollListRow, "|")
        If typeRollListItems.Count() > 0 Then
            ' The first field "Генеральное сражение" is refined by the first three letters of
            ' gameplayID. For example, "assault2" gives "ass" and so Штурм, while an unmatched
            ' prefix falls back to Стандартный.
            Select Case typeRollListItems(0)
                Case "Генеральное сражение"
                    Select Case Left(gameplayID, 3)
                        Case "ctf"
                            ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.Стандартный
                        Case "ass"
                            ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.Штурм
                        Case "dom"
                            ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.Встречный
                        Case Else
                            ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.Стандартный
                    End Select
                Case Else
                    ' The length check stops an empty first field from overwriting ВидБоя. This
                    ' keeps the value already set in the leviathan case. "Битва блогеров" becomes
                    ' Встречный, and any other text is copied as the battle type.
                    If typeRollListItems(0).Count() > 0 Then
                        If typeRollListItems(0) = "Битва блогеров" Then
                            ThisReplay.Arena.RollPrefs.ВидБоя = СписокВидовБоя.Встречный
                        Else
                            ThisReplay.Arena.RollPrefs.ВидБоя = typeRollListItems(0)
                        End If
                    End If
            End Select
        Else
            ' кидать ошибку уже на первом шаге
        End If

        ' The second field is the description. With exactly two teams it is split on "#" into team
        ' tasks: "A#B" gives team "1" A and team "2" B, while "A" gives both teams A. Teams are
        ' looked up by the string keys "1" and "2".
        If typeRollListItems.Count() > 1 Then
            ThisReplay.Arena.RollPrefs.ВидБояОписание = typeRollListItems(1)
            If ThisReplay.Arena.TeamPrefs.Count = 2 Then
                Dim roleList As String() = Split(ThisReplay.Arena.RollPrefs.ВидБояОписание, "#")
                If roleList.Count() > 0 Then
                    ThisReplay.Arena.TeamPrefs("1").Задача = roleList(0)
                End If
                If roleList.Count() > 1 Then
                    ThisReplay.Arena.TeamPrefs("2").Задача = roleList(1)
                Else
                    ThisReplay.Arena.TeamPrefs("2").Задача = roleList(0)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The flag is set on the first gamer whose fakeName differs from name, and it is only ever set
    ''' to True here. The loop stops at the first gamer with no fakeName tag, so gamers enumerated
    ''' after that one are not examined.
    ''' </summary>
    Public Sub Вычислить_НаличиеАнонимов()
        For Each gamerId In ThisReplay.Arena.Gamers.Keys
            If ThisReplay.Arena.Gamers(gamerId).Tags.ContainsKey("fakeName") = True Then
                Dim name As String = ThisReplay.Arena.Gamers(gamerId).Tags("name")
                Dim fakeName As String = ThisReplay.Arena.Gamers(gamerId).Tags("fakeName")
                If name <> fakeName Then
                    ThisReplay.Arena.RollPrefs.ВБоюЕстьАнонимы = True
                    Exit For
                End If
            Else
                Exit For
            End If
        Next
    End Sub

#End Region

#Region "Обогащение основными значениями_2"

    Public Sub Вычислить_НацииИсторическогоБоя()
        ' Runs only for ИсторическийБой. The author's team's first country comes first, joined
        ' with "|", for example author team "2" gives team 2's country, then "|", then team 1's.
        ' An Author.Team other than "1" or "2" stores "".
        If ThisReplay.Arena.RollPrefs.РежимИгры = СписокРежимов.ИсторическийБой Then
            Dim roleList As String = ""
            Select Case ThisReplay.Author.Team
                Case "1"
                    roleList = ThisReplay.Arena.TeamPrefs(1).Страна(0) & "|" & ThisReplay.Arena.TeamPrefs(2).Страна(0)
                Case "2"
                    roleList = ThisReplay.Arena.TeamPrefs(2).Страна(0) & "|" & ThisReplay.Arena.TeamPrefs(1).Страна(0)
            End Select
            ThisReplay.Arena.RollPrefs.КтоПротивКого = roleList
        End If
    End Sub

    Public Sub Enrich_RollDate()
        ' dateTime must be present and convertible by CDate. arenaCreateTime is optional and
        ' converted with CLng.
        ThisReplay.Arena.RollDate.DateTimeXml = CDate(ThisReplay.CommonTags("dateTime"))

        If ThisReplay.CommonTags.ContainsKey("arenaCreateTime") Then
            ThisReplay.Arena.RollDate.ArenaCreateTime = CLng(ThisReplay.CommonTags("arenaCreateTime"))
        End If
    End Sub

    ''' <summary>
    ''' Returns True when at least one vehicle carries a bobInfo code other than "0". When
    ''' ВБоюЕстьСменаМашин is True nothing is read and the result is False.
    ''' </summary>
    Public Function Enriched_BobInfo() As Boolean
        Dim найденоКодовыхИмён As Boolean = False
        Dim обработанныеКоманды As New List(Of String)

        If ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин = False Then
            For Each countedVehicleKey In ReplayObjects(0).Словари("vehicles").Словари.Keys
                If ReplayObjects(0).Словари("vehicles").Словари(countedVehicleKey).ПеречисленияПростые.ContainsKey("bobInfo") Then
                    ' Only the first bobInfo value is used. Each vehicle overwrites its team's
                    ' КодБлогера, so the last vehicle read for a team before the loop ends decides
                    ' that team's code.
                    Dim bobInfoValue As String = ReplayObjects(0).Словари("vehicles").Словари(countedVehicleKey).ПеречисленияПростые("bobInfo")(0)
                    Dim teamId As String = ReplayObjects(0).Словари("vehicles").Словари(countedVehicleKey).Кортежи("team")


                    ' A team created on this pass is not added to обработанныеКоманды. It is
                    ' counted only when a later vehicle of an already present team is read.
                    If ThisReplay.Arena.TeamPrefs.ContainsKey(teamId) = False Then
                        ThisReplay.Arena.TeamPrefs.Add(teamId, New Cls_WR_TeamPreferences)
                    Else
                        If Not обработанныеКоманды.Contains(teamId) Then
                            обработанныеКоманды.Add(teamId)
                        End If
                    End If

                    ThisReplay.Arena.TeamPrefs(teamId).КодБлогера = bobInfoValue

                    If bobInfoValue <> "0" Then
                        найденоКодовыхИмён = True
                    End If

                    ' The walk ends early once the number of counted teams equals the number of
                    ' TeamPrefs entries.
                    If обработанныеКоманды.Count = ThisReplay.Arena.TeamPrefs.Count Then
                        Exit For
                    End If
                End If
            Next
        End If

        Return найденоКодовыхИмён
    End Function

#End Region

End Module
