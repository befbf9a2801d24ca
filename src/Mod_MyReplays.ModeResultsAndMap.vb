' Fills in the per-team battle outcome texts for a replay and adds map and server details to it.
' Each mode-specific result method takes the winning team id ("0", "1" or "2"). Most of them also
' read the replay's finishReason tag. From these they pick a short outcome (victory, defeat, draw
' or task done) and usually a longer explanation, then write both into
' ThisReplay.RollResult.TeamsResult entries. Enrich_MapPrefs corrects the map code through
' Cls_GetWotData and stores names, descriptions and, in UI read mode, image, size and object data
' in ThisReplay.Arena.MapPrefs. Enrich_ServerPrefs stores the server name and sets
' UseEuropeDictionaries, which Enrich_MapPrefs reads when it builds the map image file name.
Partial Module Mod_MyReplays

#Region "    3. ЗАПИСАТЬ РЕЗУЛЬТАТЫ ПОДРОБНО"
#Region "       1). ШТУРМ"
    ''' <summary>
    ''' Assault mode. Winners "1" and "2" give mirrored texts: one team gets victory and the other
    ''' defeat, and each finishReason text is phrased from that team's own side. For example, winner
    ''' "2" with finishReason 2 gives team 1 "Противник захватил базу" and team 2 "База противника
    ''' захвачена". A winner outside "0"–"2", or a finishReason without a case, leaves the matching
    ''' strings empty. Those empty strings are still written, so they replace whatever both teams
    ''' held before.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Штурма(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""


        Select Case выигравшаяКоманда
            Case "0"    'Ничья - такого в режиме 'Штурм' нет
                team_1_resultOfBattle_ForJSON = "НИЧЬЯ"
                team_2_resultOfBattle_ForJSON = "НИЧЬЯ"

                If finishReason = 1 Then
                    team_1_resultOfBattleFull_ForJSON = "Обе команды уничтожены"
                End If
                ' The draw branch copies team 1's extended text, so both teams show the same line.
                ' With any finishReason other than 1, both extended texts stay empty while both
                ' short results read "НИЧЬЯ".
                team_2_resultOfBattleFull_ForJSON = team_1_resultOfBattleFull_ForJSON

            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 1
                        team_1_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"

                    Case 2
                        team_1_resultOfBattleFull_ForJSON = "База противника захвачена"
                        team_2_resultOfBattleFull_ForJSON = "Противник захватил базу"

                    Case 3
                        team_2_resultOfBattleFull_ForJSON = "Время боя истекло"
                        team_1_resultOfBattleFull_ForJSON = "Время боя истекло"
                End Select

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"

                Select Case finishReason
                    Case 1
                        team_1_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"

                    Case 2
                        team_1_resultOfBattleFull_ForJSON = "Противник захватил базу"
                        team_2_resultOfBattleFull_ForJSON = "База противника захвачена"

                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Время боя истекло"
                        team_2_resultOfBattleFull_ForJSON = "Время боя истекло"

                End Select

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON

    End Sub
#End Region 'Штурм
#Region "       2. БОЙ С ЛЕВИАФАНОМ"
    ''' <summary>
    ''' Leviathan mode writes only the entry under key "1"; the entry under "2" is not touched. The
    ''' short outcome is chosen by winner alone. The extended text is chosen by winner and
    ''' finishReason: draw and win have a text only for finishReason 1, and defeat has texts for 1
    ''' and 2. The variable named for team 2 holds that extended text, and it ends up in team 1's
    ''' РезультатБояРасширенно.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Бой_с_Левиафаном(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""

        Select Case выигравшаяКоманда
            Case "0"    'Ничья
                team_1_resultOfBattle_ForJSON = "НИЧЬЯ"
                If finishReason = 1 Then team_2_resultOfBattleFull_ForJSON = "Все погибли"

            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                If finishReason = 1 Then team_2_resultOfBattleFull_ForJSON = "Левиафан повержен"

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                Select Case finishReason
                    Case 1 : team_2_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                    Case 2 : team_2_resultOfBattleFull_ForJSON = "Левиафан скрылся"
                End Select
        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ' UCase turns, for example, "Левиафан повержен" into "ЛЕВИАФАН ПОВЕРЖЕН". This is the only
        ' method here that changes the case of the extended text; the others store it as written.
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = UCase(team_2_resultOfBattleFull_ForJSON)

    End Sub
#End Region 'Бой с Левиафаном
#Region "       3. ПРЕВОСХОДСТВО"
    ''' <summary>
    ''' Superiority mode has no "0" branch, so a draw winner leaves all four strings empty and
    ''' writes them out. finishReason 6 and 7 share the victory-points texts. Values 1 and 3 give
    ''' the same texts as in Assault, and any other value leaves the extended texts empty.
    ''' </summary>
    Private Sub Получить_результатподробно_для_Превосходства(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""

        Select Case выигравшаяКоманда
            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 1 : team_1_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                    Case 3 : team_2_resultOfBattleFull_ForJSON = "Время боя истекло"
                        team_1_resultOfBattleFull_ForJSON = "Время боя истекло"
                    Case 6, 7
                        team_1_resultOfBattleFull_ForJSON = "Команда союзников получила больше очков победы"
                        team_2_resultOfBattleFull_ForJSON = "Команда противника получила больше очков победы"

                End Select

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"
                Select Case finishReason
                    Case 1 : team_1_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"
                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Время боя истекло"
                        team_2_resultOfBattleFull_ForJSON = "Время боя истекло"
                    Case 6, 7
                        team_1_resultOfBattleFull_ForJSON = "Команда противника получила больше очков победы"
                        team_2_resultOfBattleFull_ForJSON = "Команда союзников получила больше очков победы"
                End Select

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON
    End Sub
#End Region 'Превосходство
#Region "       4). СТАЛЬНАЯ ОХОТА"
    ''' <summary>
    ''' Steel Hunt does not read finishReason and does not assume teams "1" and "2". It walks every
    ''' key in TeamsResult, so it handles any number of teams. A team whose key equals the winner id
    ''' gets the victory pair; every other team gets the defeat pair. With winner "0" and no team
    ''' keyed "0", every team is marked as lost.
    ''' </summary>
    Private Sub Получить_результатподробно_для_СтальнойОхоты(выигравшаяКоманда As String)

        'объявляем переменные
        Dim победившаяКоманда_result As String = "ПОБЕДА!"
        Dim победившаяКоманда_resultFull As String = "Заработано наибольшее количество очков победы"
        Dim проигравшаяКоманда_result As String = "ПОРАЖЕНИЕ"
        Dim проигравшаяКоманда_resultFull As String = "Цели не были достигнуты"

        ' The loop only assigns properties of existing entries and never adds or removes keys, so
        ' iterating Keys while writing is allowed here.
        For Each teamId As String In ThisReplay.RollResult.TeamsResult.Keys
            If teamId = выигравшаяКоманда Then
                ThisReplay.RollResult.TeamsResult.Item(teamId).РезультатБоя = победившаяКоманда_result
                ThisReplay.RollResult.TeamsResult.Item(teamId).РезультатБояРасширенно = победившаяКоманда_resultFull
            Else
                ThisReplay.RollResult.TeamsResult.Item(teamId).РезультатБоя = проигравшаяКоманда_result
                ThisReplay.RollResult.TeamsResult.Item(teamId).РезультатБояРасширенно = проигравшаяКоманда_resultFull
            End If
        Next

    End Sub
#End Region 'Стальная охота
#Region "       5. ТЁМНАЯ СТОРОНА ЛУНЫ"
    ''' <summary>
    ''' Dark Side of the Moon mode. finishReason 1 is the full-destruction case, and 3 compares how
    ''' many vehicles survived on each side. The draw branch has a text for both values. In the win
    ''' and loss branches, team 1 and team 2 get opposite phrasings of the same comparison.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_ТёмнойСтороныЛуны(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""


        Select Case выигравшаяКоманда
            Case "0"    'Ничья
                team_1_resultOfBattle_ForJSON = "НИЧЬЯ"
                team_2_resultOfBattle_ForJSON = "НИЧЬЯ"

                Select Case finishReason
                    Case 1 : team_1_resultOfBattleFull_ForJSON = "Обе команды уничтожены"
                    Case 3 : team_1_resultOfBattleFull_ForJSON = "Союзников и противников выжило поровну"
                End Select

                ' As in Assault, a draw shows the same extended text for both teams. It stays
                ' empty when finishReason is neither 1 nor 3.
                team_2_resultOfBattleFull_ForJSON = team_1_resultOfBattleFull_ForJSON

            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 1 : team_1_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Союзников выжило больше, чем противников"
                        team_2_resultOfBattleFull_ForJSON = "Противников выжило больше, чем союзников"
                End Select

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"

                Select Case finishReason
                    Case 1 : team_1_resultOfBattleFull_ForJSON = "Вся техника союзников уничтожена"
                        team_2_resultOfBattleFull_ForJSON = "Вся техника противника уничтожена"
                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Противников выжило больше, чем союзников"
                        team_2_resultOfBattleFull_ForJSON = "Союзников выжило больше, чем противников"
                End Select

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON

    End Sub
#End Region 'ТёмнаяСторонаЛуны
#Region "       6. ФУТБОЛ - ГОНКА ВООРУЖЕНИЙ"
    ''' <summary>
    ''' Football mode produces an extended text only for finishReason 1, phrased as who scored more
    ''' goals. Any other value keeps the short outcome but writes empty extended texts for both
    ''' teams.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Футбола(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""


        Select Case выигравшаяКоманда
            Case "0"    'Ничья
                team_1_resultOfBattle_ForJSON = "НИЧЬЯ"
                team_2_resultOfBattle_ForJSON = "НИЧЬЯ"

                If finishReason = 1 Then team_1_resultOfBattleFull_ForJSON = "Никто не забил больше голов"
                team_2_resultOfBattleFull_ForJSON = team_1_resultOfBattleFull_ForJSON

            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

                If finishReason = 1 Then team_1_resultOfBattleFull_ForJSON = "Союзники забили больше голов"
                If finishReason = 1 Then team_2_resultOfBattleFull_ForJSON = "Противники забили больше голов"


            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"
                If finishReason = 1 Then team_1_resultOfBattleFull_ForJSON = "Противники забили больше голов"
                If finishReason = 1 Then team_2_resultOfBattleFull_ForJSON = "Союзники забили больше голов"

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON

    End Sub
#End Region 'Футбол - Гонка вооружений
#Region "       7. КОНВОЙ - ДОРОГА ЖИЗНИ"
    ''' <summary>
    ''' Convoy mode chooses the extended text from finishReason alone (2, 3 or 8), before the winner
    ''' is looked at, so both teams always get the same explanation. The winner only decides which
    ''' side reads "ПОБЕДА!". A winner outside "1"/"2" still writes the shared extended text, with
    ''' empty short results.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Конвоя(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")
        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Select Case finishReason
            Case 2 : team_1_resultOfBattleFull_ForJSON = "MK. I захватил базу"
            Case 3 : team_1_resultOfBattleFull_ForJSON = "MK. I остановлен"
            Case 8 : team_1_resultOfBattleFull_ForJSON = "MK. I уничтожен"

        End Select
        ' This variable is declared after the finishReason Select so that it starts as a copy of
        ' team 1's text. The later Select only touches the short results.
        Dim team_2_resultOfBattleFull_ForJSON As String = team_1_resultOfBattleFull_ForJSON
        'смотрим, кто выиграл
        Select Case выигравшаяКоманда
            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON

    End Sub
#End Region 'Конвой
#Region "       8. ТОПОГРАФИЯ"
    ''' <summary>
    ''' Topography mode reads no finishReason and sets only РезультатБоя, using "ВЫПОЛНЕНО" / "НЕ
    ''' ВЫПОЛНЕНО" instead of victory and defeat. Extended texts keep whatever values they already
    ''' had. Any winner other than "1" or "2" writes empty strings for both teams.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Топографии(выигравшаяКоманда As String)
        'объявляем переменные
        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        'смотрим, кто выиграл
        Select Case выигравшаяКоманда
            Case "1"
                team_1_resultOfBattle_ForJSON = "ВЫПОЛНЕНО"
                team_2_resultOfBattle_ForJSON = "НЕ ВЫПОЛНЕНО"

            Case "2"
                team_1_resultOfBattle_ForJSON = "НЕ ВЫПОЛНЕНО"
                team_2_resultOfBattle_ForJSON = "ВЫПОЛНЕНО"

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON

    End Sub
#End Region 'Топография
#Region "       9. ЛИНИЯ ФРОНТА"
    ''' <summary>
    ''' Front Line mode gives extended texts only for finishReason 3 and 10. Value 3 gives the
    ''' defend/fail-to-destroy phrasing and 10 the all-destroyed/fail-to-defend phrasing, mirrored
    ''' between the teams. There is no draw branch, so winner "0" writes empty strings to both
    ''' teams.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_Линии_фронта(выигравшаяКоманда As String)
        'объявляем переменные
        Dim finishReason As Integer = ThisReplay.CommonTags.Item("finishReason")

        Dim team_1_resultOfBattle_ForJSON As String = ""
        Dim team_2_resultOfBattle_ForJSON As String = ""
        Dim team_1_resultOfBattleFull_ForJSON As String = ""
        Dim team_2_resultOfBattleFull_ForJSON As String = ""


        Select Case выигравшаяКоманда
            Case "1"
                team_1_resultOfBattle_ForJSON = "ПОБЕДА!"
                team_2_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Вам удалось защитить артбатареи!"
                        team_2_resultOfBattleFull_ForJSON = "Вам не удалось уничтожить артбатареи"

                    Case 10
                        team_1_resultOfBattleFull_ForJSON = "Все артбатареи уничтожены!"
                        team_2_resultOfBattleFull_ForJSON = "Вам не удалось защитить артбатареи"

                End Select

            Case "2"
                team_1_resultOfBattle_ForJSON = "ПОРАЖЕНИЕ"
                team_2_resultOfBattle_ForJSON = "ПОБЕДА!"

                Select Case finishReason
                    Case 3
                        team_1_resultOfBattleFull_ForJSON = "Вам не удалось уничтожить артбатареи"
                        team_2_resultOfBattleFull_ForJSON = "Вам удалось защитить артбатареи!"
                    Case 10
                        team_1_resultOfBattleFull_ForJSON = "Вам не удалось защитить артбатареи"
                        team_2_resultOfBattleFull_ForJSON = "Все артбатареи уничтожены!"
                End Select

        End Select

        'записываем полученные значения
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБоя = team_1_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("1").РезультатБояРасширенно = team_1_resultOfBattleFull_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБоя = team_2_resultOfBattle_ForJSON
        ThisReplay.RollResult.TeamsResult.Item("2").РезультатБояРасширенно = team_2_resultOfBattleFull_ForJSON

    End Sub
#End Region 'Линия фронта
#End Region

#Region "5. ОТДЕЛЬНО ОБРАБОТКА КАРТЫ с обращением к WOT DATA"
    ''' <summary>
    ''' The raw mapName tag is corrected three separate times against the ForMapStats client
    ''' version. This gives one code for general lookups, one for the minimap image and one for the
    ''' stats image, since these may differ. Descriptions, sizes and objects are then looked up with
    ''' the ForTankIcon version. The name and description are filled in for every read mode. Image,
    ''' size and object data are added only when reading for the UI.
    ''' </summary>
    Public Sub Enrich_MapPrefs()
        Dim WDcls As New Cls_GetWotData
        Dim CurrentClientVersionForTankIcon As String = ThisReplay.ClientVersion.ForTankIcon
        Dim mapCodeForReplace As String = WDcls.КорректироватьКодКарты(ThisReplay.CommonTags("mapName"), ThisReplay.ClientVersion.ForMapStats)
        Dim mapCodeForReplaceMinimap As String = WDcls.КорректироватьКодМиниКарты(ThisReplay.CommonTags("mapName"), ThisReplay.ClientVersion.ForMapStats)
        Dim mapCodeForReplaceMapstats As String = WDcls.КорректироватьКодStatsКарты(ThisReplay.CommonTags("mapName"), ThisReplay.ClientVersion.ForMapStats)

        ThisReplay.Arena.MapPrefs.КодКарты = mapCodeForReplace

        ' Only these two corrected map codes trigger the check. The check itself swaps pictures
        ' only if the author's vehicle matches, as ReplacePicturesFor_T34_85M_NewOnBoarding does
        ' below.
        Select Case mapCodeForReplace
            Case "14_siegfried_line_nom", "108_normandy_nom"
                ReplacePicturesFor_T34_85M_NewOnBoarding()
        End Select


        'получим первый массив в виде строки:
        Dim tmMapDescription = Split(WDcls.ПолучитьСтрокуОписанийАрены(mapCodeForReplace, CurrentClientVersionForTankIcon), "|")

        ' The arena description string is expected as "name|description". Both fields are stored
        ' only when Split gives exactly two parts. A string with no "|" or with extra separators
        ' leaves them at their earlier values.
        If tmMapDescription.Count = 2 Then
            ThisReplay.Arena.MapPrefs.РусскоеИмяКарты = tmMapDescription(0)
            ThisReplay.Arena.MapPrefs.ОписаниеКарты = tmMapDescription(1)
        End If
        ' добавим обработку для режима ЧТЕНИЯ ДЛЯ ИНТЕРФЕЙСА:
        If ThisReplay.FileOnHdd.ReadMode = GlobalPref.ReadModes.ForUI Then
            ' This is the name exactly as the replay tag gives it. The Russian name above comes
            ' from the WOT data lookup instead.
            ThisReplay.Arena.MapPrefs.ИмяКартыКакВРеплее = ThisReplay.CommonTags("mapDisplayName")
            ThisReplay.Arena.MapPrefs.ИзображениеStatsMap = WDcls.ПолучитьИмяФайла_MapStats(mapCodeForReplaceMapstats, ThisReplay.ClientVersion.ForMapStats)
            ThisReplay.Arena.MapPrefs.ИзображениеКарты = WDcls.ПолучитьИмяФайла_Minimap(mapCodeForReplaceMinimap, CurrentClientVersionForTankIcon)
            ' The file name is built from the minimap name. For example, ИзображениеКарты "abc"
            ' gives "map_EU_abc.jpg" when UseEuropeDictionaries is True and "map_abc.jpg"
            ' otherwise. The flag is read as it stands at this moment; Enrich_ServerPrefs is the
            ' method in this module that sets it.
            ThisReplay.Arena.MapPrefs.ФайлИзображенияКарты = $"map_{If(ThisReplay.UseEuropeDictionaries, "EU_", "")}{ThisReplay.Arena.MapPrefs.ИзображениеКарты}.jpg"

            ThisReplay.Arena.MapPrefs.СтрокаРазмеров = WDcls.ПолучитьСтрокуРазмеровКарты(mapCodeForReplace, CurrentClientVersionForTankIcon)
            'пусть сразу же идёт новый вызов DATA_MAP_OBJ - у нас уже остались чистые названия режимов
            Dim RollNameGameplay As String = ThisReplay.Arena.RollPrefs.GameplayID
            Dim DATA_MAP_OBJ As New cls_DATA_map_obj
            ' An empty GameplayID is replaced by "ctf". Objects are then taken from
            ' cls_DATA_map_obj, keyed by the minimap image name rather than the map code, and the
            ' WOT data lookup is skipped.
            If RollNameGameplay = "" Then
                'для совместимости с альфой и беташкой 0.7.6.:
                RollNameGameplay = "ctf"
                ThisReplay.Arena.MapPrefs.СтрокаОбъектов = DATA_MAP_OBJ.ПолучитьСтрокуОбъектов(ThisReplay.Arena.MapPrefs.ИзображениеКарты, RollNameGameplay)
            Else
                ' The key is the corrected map code joined to the gameplay id with "|". If WOT
                ' data returns an empty string, the next line falls back to cls_DATA_map_obj with
                ' the same gameplay id.
                ThisReplay.Arena.MapPrefs.СтрокаОбъектов = WDcls.ПолучитьСтрокуОбъектовКарты(mapCodeForReplace & "|" & RollNameGameplay, CurrentClientVersionForTankIcon)
                If ThisReplay.Arena.MapPrefs.СтрокаОбъектов.Count = 0 Then ThisReplay.Arena.MapPrefs.СтрокаОбъектов = DATA_MAP_OBJ.ПолучитьСтрокуОбъектов(ThisReplay.Arena.MapPrefs.ИзображениеКарты, RollNameGameplay)
            End If
            'особые изображения для отдельных режимов
            Select Case ThisReplay.Arena.RollPrefs.РежимИгры
                ' Three listed modes get a layer image file. ТёмныйФронт_2018 and Вторжение_2017
                ' use fixed names, and БойДоПоследнего builds its name. ПоследнийРубеж_2019
                ' instead recomputes the stats image using the corrected map code without its last
                ' three characters; for example, "abcdef" is looked up as "abc". Other modes keep
                ' the values set above.
                Case Mod_ОбщиеСтруктуры.СписокРежимов.ТёмныйФронт_2018 : ThisReplay.Arena.MapPrefs.ФайлИзображенияСлоя = "layer_212_epic_random_valley_halloween_2018.jpg"
                Case Mod_ОбщиеСтруктуры.СписокРежимов.ПоследнийРубеж_2019 : ThisReplay.Arena.MapPrefs.ИзображениеStatsMap = WDcls.ПолучитьИмяФайла_MapStats(Left(mapCodeForReplace, mapCodeForReplace.Count - 3), ThisReplay.ClientVersion.ForMapStats)
                Case Mod_ОбщиеСтруктуры.СписокРежимов.Вторжение_2017 : ThisReplay.Arena.MapPrefs.ФайлИзображенияСлоя = "layer_120_kharkiv_halloween_ass_l1_t1.png"
                ' For example, КодКарты "m", gameplay "g" and author team 2 give
                ' "layer_m_g_t2.png". The gameplay part may be "ctf" if the empty-id fallback
                ' above replaced it.
                Case Mod_ОбщиеСтруктуры.СписокРежимов.БойДоПоследнего : ThisReplay.Arena.MapPrefs.ФайлИзображенияСлоя = $"layer_{ThisReplay.Arena.MapPrefs.КодКарты}_{RollNameGameplay}_t{ThisReplay.Author.Team}.png"
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Looks only at the recording author's vehicle, found in Arena.Gamers under Author.BattleId.
    ''' When that vehicle type is the onboarding variant, SetOneVehiclePictures assigns pictures for
    ''' "ussr-R108_T34_85M" to the author. Other gamers are never changed.
    ''' </summary>
    Public Sub ReplacePicturesFor_T34_85M_NewOnBoarding()
        Dim oldIdVehicleName As String = ThisReplay.Arena.Gamers.Item(ThisReplay.Author.BattleId).VehicleType
        If oldIdVehicleName = "ussr-R1008_T34_85M_NewOnBoarding" Then
            SetOneVehiclePictures(ThisReplay.Author.BattleId, "ussr-R108_T34_85M", 0)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs two independent steps. The first copies the server name from the replay tags. The
    ''' second chooses between the European and other dictionaries by client version and server
    ''' cluster. A missing or empty "serverName" tag leaves both server name fields as they were in
    ''' prefs.
    ''' </summary>
    Public Sub Enrich_ServerPrefs()
        'выясним - если в тегах реплея есть название сервера, внедрим его в prefs (а если нет - пусть будет как было в prefs)
        Dim ServerNameInReplayTags As String = If(ThisReplay.CommonTags.ContainsKey("serverName"), ThisReplay.CommonTags.Item("serverName"), "")
        ' On a string, Count is its number of characters, so this skips both a missing tag (turned
        ' into "") and an empty one.
        If ServerNameInReplayTags.Count > 0 Then
            ThisReplay.Arena.ServerPrefs.ServerNameOriginal = ServerNameInReplayTags
            ' InStr gives a 1-based position or 0 when not found. Only a "wot" prefix at position
            ' 1 is cut; Mid from 4 drops those three letters and Trim removes the spaces left
            ' behind. For example, "WOT RU" becomes "RU" (LCase makes the match ignore case),
            ' while "RU wot" is kept unchanged. The original name is saved first, so
            ' ServerNameOriginal keeps the uncut text.
            Dim PlaceForCuttingTestServer As String = InStr(LCase(ServerNameInReplayTags), "wot")
            If PlaceForCuttingTestServer = 1 Then ServerNameInReplayTags = Trim(Mid(ServerNameInReplayTags, 4))
            ThisReplay.Arena.ServerPrefs.ServerName = ServerNameInReplayTags

            ' ServerCluster is not set in this method; it is read as already stored in prefs.
            If ThisReplay.Arena.ServerPrefs.ServerCluster = "Sandbox" Then ThisReplay.ClientVersion.Speciality = "Sandbox"
        End If
        ' The dictionary flag is recalculated only when LongDigits is above this threshold. In
        ' that case it is True unless the cluster is "RU" or "Тест". For lower values
        ' UseEuropeDictionaries keeps its previous value, so the map file name prefix in
        ' Enrich_MapPrefs follows whatever it was before.
        If ThisReplay.ClientVersion.LongDigits > 1190000000000000 Then
            Dim UseEuropeDictionaries_Enrich As Boolean = True
            Select Case ThisReplay.Arena.ServerPrefs.ServerCluster
                Case "RU", "Тест" : UseEuropeDictionaries_Enrich = False
            End Select
            ThisReplay.UseEuropeDictionaries = UseEuropeDictionaries_Enrich
        End If
    End Sub


End Module
