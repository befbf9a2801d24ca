' Fills in derived data on the shared ThisReplay: a server cluster for each player account id, web
' profile links for each player, an overall ServerCluster when the arena does not know it, the
' game name, and each team's battle result and duration. Enrich_StatisticsID builds WgId_Cluster
' first and then reads it back twice, once for the links and once for the overall cluster guess.
' Enrich_GameName reads ServerCluster, so its fallback depends on that value being settled
' beforehand. Enrich_RollResult calls ВычислитьРезультатыБоя, which prefers an isWinner tag that
' is relative to the author's team. Without that tag it passes the absolute winnerTeam tag to a
' writer chosen by battle kind and game mode.
Option Strict Off
Option Explicit On

Imports System.Linq.Expressions
Imports System.Reflection
Imports source.GlobalPref
Imports source.My
Imports source.My.Resources
Imports source.Pickling
Imports System.Reflection.Assembly

Partial Module Mod_MyReplays

    '=== 9. дополняем Замами =========================================

    ' 1. StatisticsID


    '-----------------------------------------------------------------
    Sub Enrich_StatisticsID()

        '----- сперва, если требуется, то вычисляем Id Статистики свой
        '      и кладём его в Матрицу


        Select Case ThisReplay.Arena.ServerPrefs.Вычислять_StatisticsID()

            ' When the server prefs say not to compute, every player gets the arena's own
            ' ServerCluster unchanged. WgId_Cluster then holds one identical value per key of
            ' WgId_BattleId, and that value may be empty or the unknown marker that the fallback
            ' further down checks for.
            Case False
                For Each wgid As String In ThisReplay.Matrix.WgId_BattleId.Keys
                    ThisReplay.Matrix.WgId_Cluster.Add(wgid, ThisReplay.Arena.ServerPrefs.ServerCluster)
                Next

            Case True           ' вычисляем

                ' Each key of WgId_BattleId gets exactly one entry in WgId_Cluster. Keys are
                ' parsed as decimal account ids, so a key that is not numeric makes
                ' Convert.ToInt64 throw.
                For Each wgid As String In ThisReplay.Matrix.WgId_BattleId.Keys

                    Dim wgid_l As Int64 = Convert.ToInt64(wgid)
                    ' "ru" is kept for any id that, after the reduction below, is not above
                    ' 500000000.
                    Dim Server_S As String = "ru"

                    ' сперва строим набор чисел от 5 000 000 000 до бесконечности
                    '           делим на 5млрд и получаем
                    '           7000000000-4999999999 = Китай
                    '           4999999999-2000000000 = Азия
                    '           1999999999-1000000000 = США
                    '            999999999- 500000000 = Европа
                    '    а до 500млн - это Россия

                    If wgid_l > 7000000000 Then
                        ' Ids above 7000000000 are classified as "china" directly and are never
                        ' reduced.
                        Server_S = "china"
                    Else
                        ' Ids between 5000000000 and 7000000000 are shifted down by 5000000000 and
                        ' then sorted into the same bands. For example, 5600000000 becomes
                        ' 600000000 and lands in "eu", and 6500000000 becomes 1500000000 and lands
                        ' in "na".
                        If wgid_l > 5000000000 Then wgid_l -= 5000000000

                        ' Bands are tested from the highest down with a strict greater-than, so a
                        ' boundary value falls into the lower band: 2000000000 itself is "na", and
                        ' 500000000 itself stays "ru".
                        If wgid_l > 2000000000 Then
                            Server_S = "asia"
                        ElseIf wgid_l > 1000000000 Then
                            Server_S = "na"
                        ElseIf wgid_l > 500000000 Then
                            Server_S = "eu"
                        End If

                    End If

                    ThisReplay.Matrix.WgId_Cluster.Add(wgid, Server_S)
                Next
        End Select

        '============================================================
        '-----------------------------------------------------------
        ' а теперь ещё раз пройдёмся - по Никам и сделаем обогащение ссылки на web - форум

        For Each wgid As String In ThisReplay.Matrix.WgId_Cluster.Keys
            ' обогатим Вэб-Ресурсами

            Dim u As String = ThisReplay.Matrix.WgId_BattleId(wgid)

            ' The battle id taken from WgId_BattleId is the key into Arena.Gamers, so the links
            ' below are attached to the player record for that battle slot.
            Dim Nick As String = ThisReplay.Arena.Gamers(u).Name
            Dim SNick As String = ""

            Dim prefix_kttc As String = ""

            ' This is the default host prefix used by "eu", "na" and "asia"; only the "ru" case
            ' replaces it.
            Dim ktt_link As String = "https://worldoftanks."

            Dim Server As String = ""
            Dim profile As String = "/community/accounts/"

            ' The code is lower-cased before matching, so an upper-case value such as "RU" copied
            ' from ServerCluster in the non-computed branch still gets links. "china" or any other
            ' value matches no case, which leaves SNick and Server empty, so that player gets no
            ' links.
            Select Case LCase(ThisReplay.Matrix.WgId_Cluster(wgid))
                Case "ru"

                    SNick = "ru"

                    ktt_link = "https://tanki."
                    Server = "su/ru"

                Case "eu"
                    SNick = "eu"

                    Server = "eu/en"

                Case "na"
                    SNick = "na"

                    Server = "com/en"

                Case "asia"
                    SNick = "asia"

                    Server = "asia/en"

            End Select


            '---------------------------форум kttc

            If SNick.Count > 0 Then
                prefix_kttc = "http://kttc.ru/wot/" + SNick + "/user/"

                ' Ktts receives only the per-cluster prefix; nothing is appended to it here.
                ThisReplay.Arena.Gamers(u).WebResourses.Ktts = prefix_kttc

            End If

            '-------------------------------Офиц-Форум
            If Server.Count > 0 Then
                ' The profile link is the host prefix, then the server segment, then the profile
                ' path, then the raw wgid string. The "eu" case, for instance, joins the default
                ' prefix, "eu/en", the profile path and the id.
                ThisReplay.Arena.Gamers(u).WebResourses.WorldOfTanks = ktt_link + Server + profile + wgid

            End If

        Next


        '============================================================

        If ThisReplay.Arena.ServerPrefs.ServerCluster.Count = 0 OrElse ThisReplay.Arena.ServerPrefs.ServerCluster = "неизвестн" Then
            'если не удалось определить игровой кластер - тогда нужно посчитать - от какого большинство игроков у участников боя

            If ThisReplay.Matrix.WgId_Cluster.Keys.Count > 1 Then
                ' Only the four clusters that have links are counted. "china" players add to no
                ' count and not to учтеноИгроков.
                Dim russ As Int32 = 0
                Dim euro As Int32 = 0
                Dim usa As Int32 = 0
                Dim asia As Int32 = 0

                Dim учтеноИгроков As Int32 = 0

                ' Each player is counted once, by the lower-cased cluster code stored for that
                ' player above.
                For Each wgid In ThisReplay.Matrix.WgId_Cluster.Keys

                    Select Case LCase(ThisReplay.Matrix.WgId_Cluster(wgid))
                        Case "ru"
                            russ += 1
                            учтеноИгроков += 1

                        Case "eu"
                            euro += 1
                            учтеноИгроков += 1

                        Case "na"
                            usa += 1
                            учтеноИгроков += 1

                        Case "asia"
                            asia += 1
                            учтеноИгроков += 1
                    End Select
                Next

                ' A cluster is picked only when every counted player maps to it. For example, 9
                ' "ru" and 1 "eu" give учтеноИгроков 10, which equals no count, so the result is
                ' "Test". When no player is counted, e.g. all "china", учтеноИгроков is 0 and equals
                ' russ first, giving "RU". The case order decides such ties.
                Select Case учтеноИгроков
                    Case Is = russ
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "RU"
                    Case Is = euro
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "EU"
                    Case Is = usa
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "USA"
                    Case Is = asia
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "Asia"
                    Case Else
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "Test"
                End Select
            Else
                ' This is the path for zero or one entries in WgId_Cluster, where a vote means
                ' nothing. The one computed cluster is used unless the nicknames mark the replay
                ' as a test.
                Dim RegFromNick As New Dictionary(Of String, Int32)
                Dim RegionServerFromWgId As String = ""
                Dim isDefinedRegionServer_ByWgID As Boolean = False

                ' With one key, the loop only captures that key's cluster and sets the flag. With
                ' no keys the flag stays False, and only the nickname check below can change
                ' ServerCluster.
                For Each wgid In ThisReplay.Matrix.WgId_Cluster.Keys
                    RegionServerFromWgId = LCase(ThisReplay.Matrix.WgId_Cluster(wgid))
                    isDefinedRegionServer_ByWgID = True
                Next

                '--- проверка на "неправильные ники" .Вдруг у всех ники заканчивается на одинаковое значение (_RU _EU _US)
                For Each nick As String In ThisReplay.Matrix.Nickname_BattleId.Keys
                    ' Right returns the last three characters, or the whole nick if it is shorter.
                    ' RegFromNick uses the default ordinal, case-sensitive comparer, so "_ru" and
                    ' "_RU" are counted under different keys.
                    Dim o As String = Right(nick, 3)
                    If Not RegFromNick.ContainsKey(o) Then RegFromNick.Add(o, 0)
                    RegFromNick(o) += 1
                Next

                ' The test check runs only when at least one nick ends in "_RU"; "_EU" and "_US"
                ' endings then add to the same sum.
                If RegFromNick.ContainsKey("_RU") Then
                    Dim СуммаОкончанийРоссийскихНиков As Int32 = RegFromNick("_RU")
                    If RegFromNick.ContainsKey("_EU") Then СуммаОкончанийРоссийскихНиков += RegFromNick("_EU")
                    If RegFromNick.ContainsKey("_US") Then СуммаОкончанийРоссийскихНиков += RegFromNick("_US")

                    ' The sum is compared with half the nickname count as a Double. For example, 3
                    ' tagged nicks out of 5 gives 3 >= 2.5 and sets "Test", while 2 out of 5 does
                    ' not. Clearing the flag stops the wgid-based mapping below from overwriting
                    ' "Test".
                    If СуммаОкончанийРоссийскихНиков = ThisReplay.Matrix.Nickname_BattleId.Keys.Count Or СуммаОкончанийРоссийскихНиков >= ThisReplay.Matrix.Nickname_BattleId.Keys.Count / 2 Then
                        ThisReplay.Arena.ServerPrefs.ServerCluster = "Test"
                        isDefinedRegionServer_ByWgID = False           ' у всех пчеловодов ники заканчиваются на "_ru" - скорее всего, это тестовый реплей
                    End If

                End If

                If isDefinedRegionServer_ByWgID Then
                    ' Maps the lower-case code of the one player to the display code. "china" or
                    ' any other value leaves ServerCluster as it was.
                    Select Case RegionServerFromWgId
                        Case "ru"
                            ThisReplay.Arena.ServerPrefs.ServerCluster = "RU"

                        Case "eu"
                            ThisReplay.Arena.ServerPrefs.ServerCluster = "EU"

                        Case "na"
                            ThisReplay.Arena.ServerPrefs.ServerCluster = "USA"

                        Case "asia"
                            ThisReplay.Arena.ServerPrefs.ServerCluster = "Asia"
                    End Select
                End If

            End If
        End If

    End Sub

    '==================================================================================================================
    '2. GameName
    '--------------------------------------------------------------------------------
    Sub Enrich_GameName()
        '------ ClientVersion ------
        Dim s As String = If(ReplayObjects(0).Кортежи.ContainsKey("clientVersionFromXml"), LCase(ReplayObjects(0).Кортежи("clientVersionFromXml")), "")

        ' The version text comes from the first replay object's Кортежи and is lower-cased, so the
        ' substring checks below see lower-case text. A missing key gives "", which sends control
        ' to the numeric fallback.
        If String.IsNullOrEmpty(s) Then
            ' 1.18.1.0.0#833027 - не добыли версию игры через кортежи, определим по номеру
            Select Case ThisReplay.ClientVersion.LongDigits

                ' In the fallback, a name is set only when LongDigits exceeds this packed version
                ' value and ServerCluster already reads "RU" or "Тест". In every other case
                ' GameName is left untouched.
                Case Is > 1180100000000000    'RU 1.18.1.0.0#833027

                    Select Case ThisReplay.Arena.ServerPrefs.ServerCluster
                        Case "RU"

                            ThisReplay.ClientVersion.GameName = "Мир танков"
                        Case "Тест"
                            ThisReplay.ClientVersion.GameName = "Мир танков"
                    End Select

            End Select

        Else
            ' The checks run in order, so text containing both "мир" and "world" gets the Cyrillic
            ' name. "坦" maps to the same name as "world", and text matching none of them leaves
            ' GameName unchanged.
            If s.Contains("мир") Then
                ThisReplay.ClientVersion.GameName = "Мир танков"

            ElseIf s.Contains("world") Then
                ThisReplay.ClientVersion.GameName = "World of Tanks"

            ElseIf s.Contains("坦") Then
                ThisReplay.ClientVersion.GameName = "World of Tanks"
            End If

        End If


        If String.IsNullOrEmpty(ThisReplay.ClientVersion.GameName) Then
            s = s  ' ничего не делаем
        End If

    End Sub

    '==================================================================================================================
    '3. RollResult
    '---------------------------------------------------------------
    Sub Enrich_RollResult()                      'что не Союзники не Противники, а Красная_команда\Синяя_команда
        ' Сперва выясним: 1-ый и 2-ой игрок - это видеооператоры? - по нику.
        '     Если они оба видеооператоры, то - какая команда выиграла?
        '             И если один из них видеооператор, то - какой победный бой? Если команда_1 = победила :
        '                    то - тот, кто Союзники
        '                    то - тот, что Противники

        ' затем - выясним, по какой причине закончился бой 1 или 2 или 3 или 4

        '--- сперва расчитывает результаты в каждой команде.
        '     только потом - расчитывает прочие значения - длительность, терминология и т.д.

        ВычислитьРезультатыБоя()

        If ThisReplay.CommonTags.ContainsKey("duration") Then
            ThisReplay.RollResult.Duration = Convert.ToDouble(Replace(ThisReplay.CommonTags("duration"), ",", "."), System.Globalization.CultureInfo.InvariantCulture)
            Dim CmnMtds As New cls_ОбщиеМетоды
            ' Convert.ToInt32 rounds to the nearest integer with ties going to even, so 421.7
            ' gives 422 and 420.5 gives 420. That whole number of seconds is what gets formatted
            ' as minutes and seconds.
            ThisReplay.RollResult.Продолжительность = CmnMtds.ЧислоВМинутыСекунды(Convert.ToInt32(ThisReplay.RollResult.Duration))
        End If

    End Sub
    '------------------------------------------------------------------
    Private Sub ВычислитьРезультатыБоя()

        ' The isWinner tag, relative to the author's team, is preferred. Without it, the absolute
        ' winnerTeam tag and the per-kind writers are used.
        If ThisReplay.CommonTags.ContainsKey("isWinner") Then
            'Новый метод - 16.02.15             а чей ProtoBuff протокол? - например ваш?
            '   на это указывает 2-ой байт:   xx 01 - сл.байт - неизвестно
            '                                 xx 02 - сл.байт - №команды

            Dim втораяКоманда As String = ""
            ' Only team ids "1" and "2" have an opposite team; any other author team leaves
            ' втораяКоманда empty.
            Select Case ThisReplay.Author.Team
                Case "1"
                    втораяКоманда = "2"
                Case "2"
                    втораяКоманда = "1"
            End Select

            ' The reason is read as a string from the second replay object. A missing key yields
            ' "0", which matches no reason case below, so the extended texts are left as they
            ' were.
            Dim finishReason As String = If(ReplayObjects(1).Кортежи.ContainsKey("commonfinishReason"), ReplayObjects(1).Кортежи("commonfinishReason"), "0")
            ' isWinner is the author's outcome: "1" means the author's team won, "0" a draw, "-1"
            ' a loss, and any other value writes nothing. Reasons "1", "2" and "3" select the
            ' destruction, base-capture and time-expired texts.
            Select Case ThisReplay.CommonTags("isWinner")
                Case "1"    '-1 обоим- хранят причину победы - у одного поражение
                    ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя = "ПОБЕДА!"
                    ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБоя = "ПОРАЖЕНИЕ"

                    Select Case finishReason
                        Case "1"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Вся техника противника уничтожена"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Вся техника союзников уничтожена"
                        Case "2"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "База противника захвачена"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Противник захватил базу"
                        Case "3"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Время боя истекло"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Время боя истекло"
                    End Select

                Case "0"    '-1 обоим- хранят причину победы - у одного ничья
                    ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя = "НИЧЬЯ"
                    ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБоя = "НИЧЬЯ"
                    Select Case finishReason
                        Case "1"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Обе команды уничтожены"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Обе команды уничтожены"
                        Case "2"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Обе базы захвачены"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Обе базы захвачены"
                        Case "3"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Время боя истекло"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Время боя истекло"
                    End Select

                ' This mirrors the "1" case with the roles swapped. For example, author team "2",
                ' isWinner "-1" and reason "2" give team 1 "ПОБЕДА!" with "База противника
                ' захвачена", and team 2 "ПОРАЖЕНИЕ" with "Противник захватил базу".
                Case "-1"    '-1 обоим- хранят причину победы - у одного победа
                    ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБоя = "ПОБЕДА!"
                    ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя = "ПОРАЖЕНИЕ"

                    Select Case finishReason
                        Case "1"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Вся техника союзников уничтожена"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Вся техника противника уничтожена"
                        Case "2"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Противник захватил базу"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "База противника захвачена"
                        Case "3"
                            ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно = "Время боя истекло"
                            ThisReplay.RollResult.TeamsResult(втораяКоманда).РезультатБояРасширенно = "Время боя истекло"
                    End Select

            End Select

            '===================================================================================================
            ' #############    3.1. Старый метод получения результата
        Else  ' 15 января

            ' winnerTeam is an absolute team id, where "0" marks a draw for the writers below. The
            ' winner flag is set only when TeamsResult has that key, so a value without a matching
            ' team entry flags nothing.
            Dim выигравшаяКоманда As String = ThisReplay.CommonTags("winnerTeam")
            If ThisReplay.RollResult.TeamsResult.ContainsKey(выигравшаяКоманда) Then
                ThisReplay.RollResult.TeamsResult(выигравшаяКоманда).ЭтаКомандаВыиграла = True
            End If

            ' - после этого в каждом своём разделе - занести результаты боя : 
            Select Case ThisReplay.Arena.RollPrefs.ВидБоя

                ' Dispatch goes by battle kind, and for standard battles also by game mode.
                ' Several kinds share one writer: Противостояние and СБотами use the standard
                ' writer, Командный and "Атака/Оборона" use the Штурм writer, Натиск and
                ' НатискЛайт use the encounter writer, and the КоролевскаяБитва mode uses the
                ' СтальнаяОхота one.
                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.СтальнаяОхота, Mod_ОбщиеСтруктуры.СписокВидовБоя.СтальнаяОхота2

                    Получить_результатподробно_для_СтальнойОхоты(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Превосходство, Mod_ОбщиеСтруктуры.СписокВидовБоя.Превосходство2

                    Получить_результатподробно_для_Превосходства(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Стандартный

                    ' Within standard battles the game mode decides the writer, and any mode not
                    ' listed here goes to the standard writer.
                    Select Case ThisReplay.Arena.RollPrefs.РежимИгры

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.Конвой_2016
                            ЗаписатьРезультатыПодробно_для_Конвоя(выигравшаяКоманда)

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.ТемнаяСторонаЛуны_2016
                            ЗаписатьРезультатыПодробно_для_ТёмнойСтороныЛуны(выигравшаяКоманда)

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.ФутбольныеБаталии_2014, Mod_ОбщиеСтруктуры.СписокРежимов.ФутбольныйМатч_2016
                            ЗаписатьРезультатыПодробно_для_Футбола(выигравшаяКоманда)

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.КоролевскаяБитва
                            Получить_результатподробно_для_СтальнойОхоты(выигравшаяКоманда)

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.Топография
                            ЗаписатьРезультатыПодробно_для_Топографии(выигравшаяКоманда)

                        Case Else
                            ЗаписатьРезультатыПодробно_для_СтандартногоБоя(выигравшаяКоманда)
                    End Select

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Противостояние
                    ЗаписатьРезультатыПодробно_для_СтандартногоБоя(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Встречный
                    ЗаписатьРезультатыПодробно_для_ВстречногоБоя(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Штурм
                    ЗаписатьРезультатыПодробно_для_Штурма(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.СЛевиафаном
                    ЗаписатьРезультатыПодробно_для_Бой_с_Левиафаном(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Командный
                    ЗаписатьРезультатыПодробно_для_Штурма(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.СБотами
                    ЗаписатьРезультатыПодробно_для_СтандартногоБоя(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.ЛинияФронта

                    ЗаписатьРезультатыПодробно_для_Линии_фронта(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.ФутбольныйМатч

                    ' Football battles accept only the three football modes. Any other mode is
                    ' reported the same way as an unknown battle kind in the outer Case Else.
                    Select Case ThisReplay.Arena.RollPrefs.РежимИгры

                        Case Mod_ОбщиеСтруктуры.СписокРежимов.ТанковыйФутбол_2018,
                             Mod_ОбщиеСтруктуры.СписокРежимов.ФутбольныйМатч_2016,
                             Mod_ОбщиеСтруктуры.СписокРежимов.ФутбольныеБаталии_2014

                            ЗаписатьРезультатыПодробно_для_Футбола(выигравшаяКоманда)

                        Case Else

                            Dim caller As String = "ВычислитьРезультатыБоя"
                            ' The error is always sent to AddError under this method's name. The
                            ' extra EnrichErrors entry is added only when the read mode is not
                            ' ForUI.
                            ThisReplay.AddError(caller, $"Необработанный тип боя: ""{ThisReplay.Arena.RollPrefs.ВидБоя}""")

                            If ThisReplay.FileOnHdd.ReadMode = Global.source.GlobalPref.ReadModes.ForUI Then
                            Else
                                ThisReplay.EnrichErrors.Add("Необработанный тип боя")
                            End If

                    End Select

                ' This case is matched against ВидБоя by a string value rather than an enum
                ' member.
                Case "Атака/Оборона"
                    ЗаписатьРезультатыПодробно_для_Штурма(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.Натиск
                    ЗаписатьРезультатыПодробно_для_ВстречногоБоя(выигравшаяКоманда)

                Case Mod_ОбщиеСтруктуры.СписокВидовБоя.НатискЛайт
                    ЗаписатьРезультатыПодробно_для_ВстречногоБоя(выигравшаяКоманда)

                ' Any battle kind not listed above writes no results and is only reported as an
                ' error.
                Case Else

                    Dim caller As String = "ВычислитьРезультатыБоя"
                    ThisReplay.AddError(caller, $"Необработанный тип боя: ""{ThisReplay.Arena.RollPrefs.ВидБоя}""")

                    If ThisReplay.FileOnHdd.ReadMode = Global.source.GlobalPref.ReadModes.ForUI Then
                    Else
                        ThisReplay.EnrichErrors.Add("Необработанный тип боя")
                    End If

            End Select
        End If
    End Sub
    '------------------------------------------------------------------
    Private Sub ЗаписатьРезультатыПодробно_для_СтандартногоБоя(выигравшаяКоманда As String)

        ' CInt parses the finishReason tag, and a tag that is not numeric throws. Unlike the
        ' isWinner path, this writer works with absolute ids: team "1" receives the first texts
        ' and team "2" the second.
        Dim finishReason As Integer = CInt(ThisReplay.CommonTags("finishReason"))

        Dim ТекстРезультатаПервыйИгрок As String = ""
        Dim ТекстРезультатаВторойИгрок As String = ""

        Dim ТекстГодаРезультатаПервыйИгрок As String = ""
        Dim ТекстГодаРезультатаВторойИгрок As String = ""

        ' A winner value other than "0", "1" or "2" leaves all four texts empty. They are still
        ' written below, so both teams' results are cleared.
        Select Case выигравшаяКоманда
            Case "0"      'ничья
                ТекстРезультатаПервыйИгрок = "НИЧЬЯ"
                ТекстРезультатаВторойИгрок = "НИЧЬЯ"

                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Обе команды уничтожены"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "Обе базы захвачены"
                    Case 3
                        ТекстГодаРезультатаПервыйИгрок = "Время боя истекло"
                End Select
                ТекстГодаРезультатаВторойИгрок = ТекстГодаРезультатаПервыйИгрок

            ' Wins and losses have no case for reason 3, so a win on time leaves both extended
            ' texts empty; only draws describe the time running out.
            Case "1"
                ТекстРезультатаПервыйИгрок = "ПОБЕДА!"
                ТекстРезультатаВторойИгрок = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Вся техника противника уничтожена"
                        ТекстГодаРезультатаВторойИгрок = "Вся техника союзников уничтожена"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "База противника захвачена"
                        ТекстГодаРезультатаВторойИгрок = "Противник захватил базу"
                End Select

            ' Example: winner "2" with reason 2 gives team 1 "ПОРАЖЕНИЕ" and "Противник захватил
            ' базу", and team 2 "ПОБЕДА!" and "База противника захвачена".
            Case "2"
                ТекстРезультатаПервыйИгрок = "ПОРАЖЕНИЕ"
                ТекстРезультатаВторойИгрок = "ПОБЕДА!"
                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Вся техника союзников уничтожена"
                        ТекстГодаРезультатаВторойИгрок = "Вся техника противника уничтожена"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "Противник захватил базу"
                        ТекстГодаРезультатаВторойИгрок = "База противника захвачена"
                End Select

        End Select

        ' Both keys "1" and "2" are written unconditionally, so TeamsResult must already hold both
        ' entries before this runs.
        ThisReplay.RollResult.TeamsResult("1").РезультатБоя = ТекстРезультатаПервыйИгрок
        ThisReplay.RollResult.TeamsResult("1").РезультатБояРасширенно = ТекстГодаРезультатаПервыйИгрок

        ThisReplay.RollResult.TeamsResult("2").РезультатБоя = ТекстРезультатаВторойИгрок
        ThisReplay.RollResult.TeamsResult("2").РезультатБояРасширенно = ТекстГодаРезультатаВторойИгрок

    End Sub

    ''' <summary>
    ''' Same structure as the standard writer; only the reason-2 texts differ. A draw reads "Обе
    ''' команды захватили базу", a team-1 win reads "База захвачена", and reason 3 is again
    ''' described only for draws.
    ''' </summary>
    Private Sub ЗаписатьРезультатыПодробно_для_ВстречногоБоя(выигравшаяКоманда As String)

        ' As in the standard writer, a finishReason tag that is not numeric makes CInt throw
        ' before any result is written.
        Dim finishReason As Integer = CInt(ThisReplay.CommonTags("finishReason"))

        Dim ТекстРезультатаПервыйИгрок As String = ""
        Dim ТекстРезультатаВторойИгрок As String = ""

        Dim ТекстГодаРезультатаПервыйИгрок As String = ""
        Dim ТекстГодаРезультатаВторойИгрок As String = ""

        ' Here too, a winner value other than "0", "1" or "2" leaves all four texts empty, and
        ' they still overwrite both teams below.
        Select Case выигравшаяКоманда
            Case "0"      'ничья
                ТекстРезультатаПервыйИгрок = "НИЧЬЯ"
                ТекстРезультатаВторойИгрок = "НИЧЬЯ"

                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Обе команды уничтожены"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "Обе команды захватили базу"
                    Case 3
                        ТекстГодаРезультатаПервыйИгрок = "Время боя истекло"
                End Select
                ТекстГодаРезультатаВторойИгрок = ТекстГодаРезультатаПервыйИгрок

            Case "1"
                ТекстРезультатаПервыйИгрок = "ПОБЕДА!"
                ТекстРезультатаВторойИгрок = "ПОРАЖЕНИЕ"

                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Вся техника противника уничтожена"
                        ТекстГодаРезультатаВторойИгрок = "Вся техника союзников уничтожена"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "База захвачена"
                        ТекстГодаРезультатаВторойИгрок = "Противник захватил базу"
                End Select

            Case "2"
                ТекстРезультатаПервыйИгрок = "ПОРАЖЕНИЕ"
                ТекстРезультатаВторойИгрок = "ПОБЕДА!"
                Select Case finishReason
                    Case 1
                        ТекстГодаРезультатаПервыйИгрок = "Вся техника союзников уничтожена"
                        ТекстГодаРезультатаВторойИгрок = "Вся техника противника уничтожена"
                    Case 2
                        ТекстГодаРезультатаПервыйИгрок = "Противник захватил базу"
                        ТекстГодаРезультатаВторойИгрок = "База противника захвачена"
                End Select

        End Select

        ' Both team entries "1" and "2" are overwritten here regardless of the branch taken, so
        ' they must exist beforehand.
        ThisReplay.RollResult.TeamsResult("1").РезультатБоя = ТекстРезультатаПервыйИгрок
        ThisReplay.RollResult.TeamsResult("1").РезультатБояРасширенно = ТекстГодаРезультатаПервыйИгрок

        ThisReplay.RollResult.TeamsResult("2").РезультатБоя = ТекстРезультатаВторойИгрок
        ThisReplay.RollResult.TeamsResult("2").РезультатБояРасширенно = ТекстГодаРезультатаВторойИгрок

    End Sub

End Module
