''' <summary>
''' Fetches account summaries and per-tank statistics from the regional Wargaming and Lesta web
''' APIs, turns them into EFF and WN8 ratings, and maps ratings to display colours. Accounts are
''' taken from ThisReplay, either the author with squadmates or every participant. They are grouped
''' by cluster, requested once per region and parsed into the shared cache КешРезультатовИгроков,
''' while Chinese accounts go straight into Аккаунты as placeholders. The per-account calculation
''' runs later on a background worker. It reads the summary that Аккаунты(id).Результаты must
''' already hold, downloads that account's tank stats and writes totals and ratings back into
''' Аккаунты, while ОдновременноСкачиваетсяСтата counts the worker in flight. The single-battle and
''' series methods reuse the same EFF and WN8 formulas on replay or session numbers.
''' </summary>
Public Class Cls_WR_StatisticsCalculator
    ''' <summary>
    ''' Written by Запустить_ПолучениеИВычислениеСтатистики just before its worker starts; the
    ''' worker reads the account id from here rather than from a parameter.
    ''' </summary>
    Public Property WG_ID As String = ""

    ''' <summary>
    ''' Used only in the EU, NA and ASIA request paths below.
    ''' </summary>
    ReadOnly MyWgAppID As String = "YOUR_WG_APPLICATION_ID"
    ''' <summary>
    ''' Used only in the RU request paths, which are sent to the RU host.
    ''' </summary>
    ReadOnly MyLestaAppID As String = "YOUR_LESTA_APPLICATION_ID"
    ReadOnly НачалоСсылки As String = "https://api.worldoftanks."
    ''' <summary>
    ''' A non-empty sStatisticsHost setting replaces the host for every region at once, so all four
    ''' domains then point at the same server; only when it is empty does each region get its own
    ''' host.
    ''' </summary>
    ReadOnly Домен_RU As String = If(My.Settings.sStatisticsHost = "", "https://api.tanki.su", My.Settings.sStatisticsHost)
    ReadOnly Домен_EU As String = If(My.Settings.sStatisticsHost = "", НачалоСсылки & "eu", My.Settings.sStatisticsHost)
    ReadOnly Домен_NA As String = If(My.Settings.sStatisticsHost = "", НачалоСсылки & "com", My.Settings.sStatisticsHost)
    ReadOnly Домен_ASIA As String = If(My.Settings.sStatisticsHost = "", НачалоСсылки & "asia", My.Settings.sStatisticsHost)
    ''' <summary>
    ''' Ends with "account_id=" so a comma-separated id list, or a single id, can be appended
    ''' directly. The fields list limits the reply to the summary statistics and the account values
    ''' read later (global_rating, nickname, created_at, last_battle_time).
    ''' </summary>
    ReadOnly СсылкаНаРезультаты_WG As String = "/wot/account/info/?application_id=" & MyWgAppID & "&fields=statistics.all,global_rating,nickname,last_battle_time,created_at&language=ru&account_id="
    ''' <summary>
    ''' Asks only for the per-tank fields summed in ПолучитьИВычислитьСтатистику; the reply is keyed
    ''' by account id with one entry per tank.
    ''' </summary>
    ReadOnly СсылкаНаСтатистику_WG As String = "/wot/tanks/stats/?application_id=" & MyWgAppID & "&fields=tank_id,all.battles,all.capture_points,all.damage_dealt,all.dropped_capture_points,all.frags,all.spotted,all.wins&language=ru&account_id="
    ReadOnly СсылкаНаРезультаты_Lesta As String = "/wot/account/info/?application_id=" & MyLestaAppID & "&fields=statistics.all,global_rating,nickname,last_battle_time,created_at&language=ru&account_id="
    ReadOnly СсылкаНаСтатистику_Lesta As String = "/wot/tanks/stats/?application_id=" & MyLestaAppID & "&fields=tank_id,all.battles,all.capture_points,all.damage_dealt,all.dropped_capture_points,all.frags,all.spotted,all.wins&language=ru&account_id="

    Public Sub Запустить_ПолучениеРезультатовИгрокаДляАвтораИСовзводных()
        Dim SeparateTask As New System.ComponentModel.BackgroundWorker
        ' DoWork runs on a thread-pool thread, so RunWorkerAsync returns at once and the caller
        ' must not expect the cache to be filled when this method returns.
        AddHandler SeparateTask.DoWork, Sub() ПолучитьРезультатыИгрокаДляАвтораИСовзводных()
        SeparateTask.RunWorkerAsync()
    End Sub
    Public Sub Запустить_ПолучениеРезультатовИгрокаДляВсехУчастниковКатки()
        Dim SeparateTask As New System.ComponentModel.BackgroundWorker
        AddHandler SeparateTask.DoWork, Sub() ПолучитьРезультатыИгрокаДляВсехУчастниковКатки()
        SeparateTask.RunWorkerAsync()
    End Sub
    Private Sub ПолучитьРезультатыИгрокаДляАвтораИСовзводных()
        ' Maps each WG account id to its cluster name; the author is always included, and the
        ' cluster decides below which regional server is asked.
        Dim СписокАккаунтов_byType As New Dictionary(Of String, String) From {
            {ThisReplay.Author.WgId, ThisReplay.Matrix.WgId_Cluster(ThisReplay.Author.WgId)}
        }
        Dim СоздательID As String = ThisReplay.Author.SquadId
        ' String.Count counts characters, so a squad id of zero or one character skips the squad
        ' search and only the author is requested.
        If СоздательID.Count > 1 Then
            For Each GamerBattleId In ThisReplay.Arena.Gamers.Keys
                ' A participant counts as a squadmate when its prebattleID tag equals the author's
                ' squad id; gamers without that tag are passed over.
                If ThisReplay.Arena.Gamers(GamerBattleId).Tags.ContainsKey("prebattleID") AndAlso ThisReplay.Arena.Gamers(GamerBattleId).Tags("prebattleID") = СоздательID Then
                    Dim GamerWgId = ThisReplay.Matrix.BattleId_WgId(GamerBattleId)
                    ' The author shares the same prebattle id and is already in the dictionary, so
                    ' this check keeps Add from throwing on the duplicate key.
                    If Not СписокАккаунтов_byType.ContainsKey(GamerWgId) Then
                        СписокАккаунтов_byType.Add(GamerWgId, ThisReplay.Matrix.WgId_Cluster(GamerWgId))
                    End If
                End If
            Next
        End If
        ПолучитьРезультатыИгрокаДляСпискаАккаунтов(СписокАккаунтов_byType)
    End Sub
    Private Sub ПолучитьРезультатыИгрокаДляВсехУчастниковКатки()
        ПолучитьРезультатыИгрокаДляСпискаАккаунтов(ThisReplay.Matrix.WgId_Cluster)
    End Sub
    ''' <summary>
    ''' Builds one comma-prefixed id list per region, sends one account-info request per non-empty
    ''' list, and hands each reply to СпарситьРезультатыИгроков with the lowercase region name. A
    ''' failed download or parse is swallowed, which leaves those accounts out of the cache so a
    ''' later call requests them again.
    ''' </summary>
    Private Sub ПолучитьРезультатыИгрокаДляСпискаАккаунтов(списокАккаунтов As Dictionary(Of String, String))
        Dim ID_RU As String = ""
        Dim ID_NA As String = ""
        Dim ID_ASIA As String = ""
        Dim ID_EU As String = ""
        Dim ID_CHINA As New List(Of String)

        For Each УчастникID As String In списокАккаунтов.Keys
            ' Accounts already cached or already present in Аккаунты are never requested twice.
            If ЭтотАккаунтНеНадоСкачивать(УчастникID) Then Continue For
            ' Cluster names are compared in lower case; "australia" shares the ASIA list and host,
            ' and any other unlisted cluster is silently dropped.
            Select Case LCase(списокАккаунтов(УчастникID))
                Case "ru"
                    ' Each id is appended with a leading comma, e.g. ids 111 and 222 give
                    ' ",111,222"; Mid(…, 2) later strips the first comma to send "111,222".
                    ID_RU &= "," & УчастникID
                Case "eu"
                    ID_EU &= "," & УчастникID
                Case "na"
                    ID_NA &= "," & УчастникID
                Case "asia"
                    ID_ASIA &= "," & УчастникID
                Case "australia"
                    ID_ASIA &= "," & УчастникID
                Case "china"
                    ID_CHINA.Add(УчастникID)
            End Select
        Next

        ' A non-empty string means at least one id was collected for this region.
        If ID_RU.Count > 0 Then
            Using WC = New System.Net.WebClient
                WC.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                Try
                    ' RU is the only region sent to the RU host with the Lesta application id; the
                    ' other three use the WG id.
                    Dim ЭтотЮзерResult As String = WC.DownloadString(Домен_RU & СсылкаНаРезультаты_Lesta & Mid(ID_RU, 2))
                    СпарситьРезультатыИгроков(ЭтотЮзерResult, "ru")
                Catch ex As Exception

                End Try
            End Using
        End If

        If ID_EU.Count > 0 Then
            Using WC = New System.Net.WebClient
                WC.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                Try
                    Dim ЭтотЮзерResult As String = WC.DownloadString(Домен_EU & СсылкаНаРезультаты_WG & Mid(ID_EU, 2))
                    СпарситьРезультатыИгроков(ЭтотЮзерResult, "eu")
                Catch ex As Exception

                End Try
            End Using
        End If

        If ID_NA.Count > 0 Then
            Using WC = New System.Net.WebClient
                WC.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                Try
                    Dim ЭтотЮзерResult As String = WC.DownloadString(Домен_NA & СсылкаНаРезультаты_WG & Mid(ID_NA, 2))
                    СпарситьРезультатыИгроков(ЭтотЮзерResult, "na")
                Catch ex As Exception

                End Try
            End Using
        End If

        If ID_ASIA.Count > 0 Then
            Using WC = New System.Net.WebClient
                WC.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
                Try
                    Dim ЭтотЮзерResult As String = WC.DownloadString(Домен_ASIA & СсылкаНаРезультаты_WG & Mid(ID_ASIA, 2))
                    СпарситьРезультатыИгроков(ЭтотЮзерResult, "asia")
                Catch ex As Exception

                End Try
            End Using
        End If

        ' Chinese accounts are never requested; each gets a placeholder carrying only Region
        ' "CHINA" and its id.
        If ID_CHINA.Count > 0 Then
            For Each chinaGamer In ID_CHINA
                Dim DummyStatistic As New СтатистикаАккаунта With {
                    .Region = "CHINA",
                    .WGID = chinaGamer
                }
                Аккаунты.Add(chinaGamer, DummyStatistic)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Returns True when the account is already known to either store, so callers skip it; only a
    ''' miss in both gives False.
    ''' </summary>
    Private Function ЭтотАккаунтНеНадоСкачивать(аккаунт As String) As Boolean
        If КешРезультатовИгроков.ContainsKey(аккаунт) Then
            Return True
        ElseIf Аккаунты.ContainsKey(аккаунт) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' The parser splits the "data" object into Кортежи for scalar entries and Словари for nested
    ''' objects. An account answered with null lands in Кортежи, and a real account lands in
    ''' Словари. In both passes an id already in the cache is left untouched, so the first stored
    ''' result wins.
    ''' </summary>
    Private Sub СпарситьРезультатыИгроков(результаты As String, регион As String)
        Dim Parser As New Cls_JsonParserNMS
        Dim ДООбъектРезультатов = Parser.ParseJsonString(результаты)
        If ДООбъектРезультатов.Словари.ContainsKey("data") Then
            ' добавляем мигрантов
            For Each results_account_to_migrate In ДООбъектРезультатов.Словари("data").Кортежи.Keys
                If КешРезультатовИгроков.ContainsKey(results_account_to_migrate) Then Continue For
                Dim results_for_migrate_check = ДООбъектРезультатов.Словари("data").Кортежи(results_account_to_migrate)
                ' A null answer is cached only when it came from the RU server, as an entry with
                ' empty dictionaries and МигрантНаЕвро set; a null from any other region adds
                ' nothing.
                If results_for_migrate_check = "null" AndAlso регион = "ru" Then
                    Dim МигрантС_NA As New РезультатыИгрока With {
                        .Аккаунт = New Dictionary(Of String, String),
                        .Регион = регион,
                        .МигрантНаЕвро = True,
                        .Статистика = New Dictionary(Of String, String)
                    }
                    КешРезультатовИгроков.Add(results_account_to_migrate, МигрантС_NA)
                End If
            Next

            ' добавляем обычных людей
            For Each results_account_to_add In ДООбъектРезультатов.Словари("data").Словари.Keys
                ' The account's scalar fields (nickname, global_rating, the two timestamps) become
                ' Аккаунт, and data.id.statistics.all becomes Статистика.
                If КешРезультатовИгроков.ContainsKey(results_account_to_add) Then Continue For
                Dim Результат As New РезультатыИгрока With {
                    .Аккаунт = ДООбъектРезультатов.Словари("data").Словари(results_account_to_add).Кортежи,
                    .Регион = регион,
                    .Статистика = ДООбъектРезультатов.Словари("data").Словари(results_account_to_add).Словари("statistics").Словари("all").Кортежи
                }
                КешРезультатовИгроков.Add(results_account_to_add, Результат)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The counter is raised before the worker starts and lowered in Завершение from
    ''' RunWorkerCompleted. BackgroundWorker raises that event even when DoWork throws, so the
    ''' counter tracks workers still running.
    ''' </summary>
    Public Sub Запустить_ПолучениеИВычислениеСтатистики(id As String)
        WG_ID = id
        ОдновременноСкачиваетсяСтата += 1
        Dim SeparateTask As New System.ComponentModel.BackgroundWorker
        AddHandler SeparateTask.DoWork, Sub() ПолучитьИВычислитьСтатистику()
        AddHandler SeparateTask.RunWorkerCompleted, Sub() Завершение()
        SeparateTask.RunWorkerAsync()
    End Sub
    Private Sub ПолучитьИВычислитьСтатистику()
        ' The id is read once into a local, and every later lookup in this run uses that copy.
        Dim myID As String = WG_ID
        ' Precondition: Аккаунты must already hold this id with its Результаты filled from the
        ' account-info summary.
        Dim Результаты As РезультатыИгрока = Аккаунты(myID).Результаты
        Dim ЗапросКнигеСтатистики As String = ""
        ' The region stored by СпарситьРезультатыИгроков is lowercase, so only "ru", "eu", "na"
        ' and "asia" pick a URL; any other value leaves the request empty.
        Select Case Результаты.Регион
            Case "ru"
                ЗапросКнигеСтатистики = Домен_RU & СсылкаНаСтатистику_Lesta & myID
            Case "eu"
                ЗапросКнигеСтатистики = Домен_EU & СсылкаНаСтатистику_WG & myID
            Case "na"
                ЗапросКнигеСтатистики = Домен_NA & СсылкаНаСтатистику_WG & myID
            Case "asia"
                ЗапросКнигеСтатистики = Домен_ASIA & СсылкаНаСтатистику_WG & myID
        End Select

        ' With no matching region the method ends without a request and without setting Готова.
        If ЗапросКнигеСтатистики.Count = 0 Then Exit Sub

        Dim КнигаСтатистик As New cls_DATA_statistics
        Dim StatsResult As String = ""
        Using web = New System.Net.WebClient
            web.Proxy.Credentials = System.Net.CredentialCache.DefaultNetworkCredentials
            Try
                ' A failed download is swallowed and leaves StatsResult empty, and that empty text
                ' is still handed to the parser below.
                StatsResult = web.DownloadString(ЗапросКнигеСтатистики)
            Catch ex As Exception

            End Try
        End Using
        Dim Parser As New Cls_JsonParserNMS
        Dim ДООбъектРезультатов = Parser.ParseJsonString(StatsResult)
        If ДООбъектРезультатов.Словари.ContainsKey("data") Then
            ' A tank list under the account id marks the account as existing. An explicit null
            ' marks it finished as Готова without existence, so no rating is computed for it.
            If ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов.ContainsKey(myID) Then
                Аккаунты(myID).АккаунтСуществует = True
            ElseIf ДООбъектРезультатов.Словари("data").Кортежи.ContainsKey(myID) AndAlso ДООбъектРезультатов.Словари("data").Кортежи(myID) = "null" Then
                Аккаунты(myID).Готова = True
            End If
        End If

        ' Everything below runs only for an existing account; the totals come from the cached
        ' account-info summary, not from the per-tank reply.
        If Аккаунты(myID).АккаунтСуществует = True Then

            Dim SummaryBattles As Integer = Convert.ToInt32(Результаты.Статистика("battles"))
            Dim SummaryDamage As Integer = Convert.ToInt32(Результаты.Статистика("damage_dealt"))
            Dim SummaryFrags As Integer = Convert.ToInt32(Результаты.Статистика("frags"))
            Dim SummarySpotted As Integer = Convert.ToInt32(Результаты.Статистика("spotted"))
            Dim SummaryCaptured As Integer = Convert.ToInt32(Результаты.Статистика("capture_points"))
            Dim SummaryDefend As Integer = Convert.ToInt32(Результаты.Статистика("dropped_capture_points"))
            Dim SummaryWins As Integer = Convert.ToInt32(Результаты.Статистика("wins"))
            Dim SummaryWGR As Integer = Convert.ToInt32(Результаты.Аккаунт("global_rating"))
            Dim fullName As String = Результаты.Аккаунт("nickname")

            Dim summ_tier As Long = 0
            Dim summ_levels As Long = 0
            Dim vehicleEFF_tier As Double = 0
            Dim damage_dealt_SUMM As Double = 0
            Dim spotted_SUMM As Double = 0
            Dim frags_SUMM As Double = 0
            Dim dropped_capture_points_SUMM As Double = 0
            Dim wins_SUMM As Double = 0
            Dim expDmg_SUMM As Double = 0
            Dim expSpot_SUMM As Double = 0
            Dim expFrage_SUMM As Double = 0
            Dim expDef_SUMM As Double = 0
            Dim expWin_SUMM As Double = 0
            ' Walks every tank entry of this account, building a battle-weighted average tier for
            ' EFF and the actual and expected sums for WN8.
            If ДООбъектРезультатов.Словари.ContainsKey("data") AndAlso ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов.ContainsKey(myID) Then
                For Each tank_id_and_stat_index In ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID).Keys
                    Dim tank_id As String = ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Кортежи("tank_id")
                    Dim tank_all_battles As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("battles"))

                    Dim index_eff As Integer = КнигаСтатистик.ПолучитьИндексEFF_2021(tank_id)
                    ' A tank missing from the EFF table is skipped entirely, so it adds nothing to
                    ' the tier average or to the WN8 sums.
                    If index_eff = -1 Then Continue For
                    ' Column 1 of the EFF table is taken as the tank's tier.
                    Dim tankLevel As Integer = КнигаСтатистик.ПолучитьЗначениеEFF_2021(index_eff, 1)

                    summ_levels += tank_all_battles
                    ' The tier is weighted by battles, e.g. 100 battles at tier 10 and 300 at tier
                    ' 6 give summ_tier 2800 over summ_levels 400, an average tier of 7.0.
                    summ_tier += tankLevel * tank_all_battles

                    Dim index As Integer = КнигаСтатистик.ПолучитьИндексWN8(tank_id)
                    ' Only tanks present in both the EFF and the WN8 tables feed the WN8 sums, so
                    ' actual and expected totals always cover the same tanks.
                    If index > -1 Then
                        Dim tank_all_dmg As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("damage_dealt"))
                        damage_dealt_SUMM += tank_all_dmg

                        Dim tank_all_spotted As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("spotted"))
                        spotted_SUMM += tank_all_spotted

                        Dim tank_all_frags As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("frags"))
                        frags_SUMM += tank_all_frags

                        Dim tank_all_dropped_capture_points As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("dropped_capture_points"))
                        dropped_capture_points_SUMM += tank_all_dropped_capture_points

                        Dim tank_all_wins As Integer = Convert.ToInt32(ДООбъектРезультатов.Словари("data").ПеречисленияОбъектов(myID)(tank_id_and_stat_index).Словари("all").Кортежи("wins"))
                        wins_SUMM += tank_all_wins

                        Dim tank_expDmg As Double = ПолучитьОжидаемоеЗначениеДляТанка(tank_id, "expDamage")
                        ' Each expected value is per battle, so it is multiplied by that tank's
                        ' battle count, e.g. an expected 1500 damage over 40 battles adds 60000.
                        expDmg_SUMM += tank_expDmg * tank_all_battles

                        Dim tank_expSpot As Double = ПолучитьОжидаемоеЗначениеДляТанка(tank_id, "expSpot")
                        expSpot_SUMM += tank_expSpot * tank_all_battles

                        Dim tank_expFrage As Double = ПолучитьОжидаемоеЗначениеДляТанка(tank_id, "expFrag")
                        expFrage_SUMM += tank_expFrage * tank_all_battles

                        Dim tank_expDef As Double = ПолучитьОжидаемоеЗначениеДляТанка(tank_id, "expDef")
                        expDef_SUMM += tank_expDef * tank_all_battles

                        Dim tank_expWin As Double = ПолучитьОжидаемоеЗначениеДляТанка(tank_id, "expWinRate")
                        ' The table keeps win rate as a percentage, so it is divided by 100 to
                        ' give expected wins, e.g. 52 over 200 battles adds 104.
                        expWin_SUMM += (tank_expWin / 100) * tank_all_battles
                    End If
                Next
            End If

            ' With no counted battles or a zero tier sum the tier stays 0.
            If summ_levels > 0 AndAlso summ_tier > 0 Then
                vehicleEFF_tier = summ_tier / summ_levels
            End If
            ' EFF uses account-wide totals with the averaged tier, while WN8 uses only the tanks
            ' summed above.
            Dim SummaryEFF As Double = РассчитатьРейтингEFF(vehicleEFF_tier, SummaryDamage, SummaryFrags, SummarySpotted, SummaryCaptured, SummaryDefend, SummaryBattles)
            Dim SummaryWN8 As Double = РассчитатьРейтингWN8(damage_dealt_SUMM, expDmg_SUMM, spotted_SUMM, expSpot_SUMM, frags_SUMM, expFrage_SUMM, dropped_capture_points_SUMM, expDef_SUMM, wins_SUMM, expWin_SUMM)

            Аккаунты(myID).BattleCount = SummaryBattles
            Аккаунты(myID).Created_at = ВосстановитьВремяWG(Результаты.Аккаунт("created_at"))
            Аккаунты(myID).LastBattleDate = ВосстановитьВремяWG(Результаты.Аккаунт("last_battle_time"))
            ' EFF and WN8 are stored only when positive, and otherwise keep whatever value the
            ' account already had.
            If SummaryEFF > 0 Then Аккаунты(myID).EFF = CInt(Math.Round(SummaryEFF, 0))
            If SummaryWN8 > 0 Then Аккаунты(myID).WN8 = CInt(Math.Round(SummaryWN8, 0))
            Аккаунты(myID).NickName = fullName
            Аккаунты(myID).Region = UCase(Результаты.Регион)
            Аккаунты(myID).WGID = myID
            Аккаунты(myID).WGR = SummaryWGR
            Аккаунты(myID).Win = SummaryWins
            Аккаунты(myID).WinPercent = Math.Round(SummaryWins / SummaryBattles * 100, 1)
            Аккаунты(myID).Готова = True
        End If
    End Sub
    ''' <summary>
    ''' Runs on RunWorkerCompleted and balances the increment made before the worker started.
    ''' </summary>
    Private Sub Завершение()
        ОдновременноСкачиваетсяСтата -= 1
    End Sub
    ''' <summary>
    ''' Reads one expected value of a tank from the WN8 table. It returns -1 when the tank is not
    ''' listed, and "expDmg" is accepted as an alias for "expDamage".
    ''' </summary>
    Private Function ПолучитьОжидаемоеЗначениеДляТанка(IDNum As String, типЗначения As String) As Double
        Dim книгаСтатистик As New cls_DATA_statistics
        If типЗначения = "expDmg" Then типЗначения = "expDamage"
        Dim index As Integer = книгаСтатистик.ПолучитьИндексWN8(IDNum)
        If index = -1 Then
            Return index
        End If
        ' The column is looked up by its header name on every call, and the row comes from the
        ' tank's WN8 index.
        Dim result As String = книгаСтатистик.ПолучитьЗначениеWN8(index, ПолучитьИндекс_wn8_заголовка_ПоТипу(типЗначения))
        ' The table value is turned into a Double on return, with any comma swapped for a dot
        ' first and parsed independently of the system culture.
        result = Replace(result, ",", ".")
        Return Double.Parse(result, System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The column of the WN8 table whose header (row 0) is that value type, e.g. "expDamage" gives 4.
    ''' </summary>
    Private Function ПолучитьИндекс_wn8_заголовка_ПоТипу(типЗначения As String) As Integer
        ' Scans the header row of the shared table column by column, and returns -1 when no header
        ' matches.
        For i = 0 To ТаблицаWN8.КолвоСтолбцов_infoForWn8() - 1
            If ТаблицаWN8.ПолучитьЗначениеWN8(0, i) = типЗначения Then Return i
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Shared by all instances and used only for reading header names.
    ''' </summary>
    Private Shared ReadOnly ТаблицаWN8 As New cls_DATA_statistics
    ''' <summary>
    ''' Averages each total per battle. Damage is weighted by the tier through
    ''' 10/(tier+2)·(0.23+2·tier/100), frags by 250, spotting and defence by 150, and capture by 150
    ''' times log base 1.732 of (average capture + 1). Example: tier 10 gives a damage weight of
    ''' 0.3583, so 2000 average damage adds about 717. A thrown exception returns 0.
    ''' </summary>
    Private Function РассчитатьРейтингEFF(TIER As Double, damage_dealt As Double, frags As Double, spotted As Double, capture_points As Double, dropped_capture_points As Double, battles As Double) As Double
        Try
            Dim averageDMG = damage_dealt / battles
            Dim averageFrags = frags / battles
            Dim averageSpot = spotted / battles
            Dim averageCap = capture_points / battles
            Dim averageDef = dropped_capture_points / battles
            Dim EFF = averageDMG * (10 / (TIER + 2)) * (0.23 + 2 * TIER / 100) + averageFrags * 250 + averageSpot * 150 + Math.Log(averageCap + 1) / Math.Log(1.732) * 150 + averageDef * 150
            Return EFF
        Catch ex As Exception
            Return 0.0
        End Try
    End Function
    Private Function РассчитатьРейтингWN8(damage_dealt_SUMM As Double, expDmg_SUMM As Double, spotted_SUMM As Double, expSpot_SUMM As Double, frags_SUMM As Double, expFrag_SUMM As Double, dropped_capture_points_SUMM As Double, expDef_SUMM As Double, wins_SUMM As Double, expWinRate_SUMM As Double)
        Try
            ' Each ratio compares the actual total with the expected total over the same battles.
            Dim WN8_rDMG As Double = damage_dealt_SUMM / expDmg_SUMM
            Dim WN8_rSpot As Double = spotted_SUMM / expSpot_SUMM
            Dim WN8_rFrag As Double = frags_SUMM / expFrag_SUMM
            Dim WN8_rDef As Double = dropped_capture_points_SUMM / expDef_SUMM
            Dim WN8_rWin As Double = wins_SUMM / expWinRate_SUMM

            ' Damage is normalised so that a ratio of 0.22 maps to 0 and 1 maps to 1, floored at
            ' 0.
            Dim WN8_rDMGc As Double = Math.Max(0, (WN8_rDMG - 0.22) / (1 - 0.22))
            ' Spotting, frags and defence are each capped just above the normalised damage (+0.1,
            ' +0.2 and +0.1), so they cannot lift the score far beyond damage.
            Dim WN8_rSPOTc As Double = Math.Max(0, Math.Min(WN8_rDMGc + 0.1, (WN8_rSpot - 0.38) / (1 - 0.38)))
            Dim WN8_rFRAGc As Double = Math.Max(0, Math.Min(WN8_rDMGc + 0.2, (WN8_rFrag - 0.12) / (1 - 0.12)))
            Dim WN8_rDEFc = Math.Max(0, Math.Min(WN8_rDMGc + 0.1, (WN8_rDef - 0.1) / (1 - 0.1)))
            Dim WN8_rWINc = Math.Max(0, (WN8_rWin - 0.71) / (1 - 0.71))

            ' With every ratio exactly 1, all normalised terms are 1 and the sum is
            ' 980+210+155+75+145 = 1565; the win term is capped at 1.8.
            Dim WN8_SUMM = 980 * WN8_rDMGc + 210 * WN8_rDMGc * WN8_rFRAGc + 155 * WN8_rFRAGc * WN8_rSPOTc + 75 * WN8_rDEFc * WN8_rFRAGc + 145 * Math.Min(1.8, WN8_rWINc)

            Return WN8_SUMM
        Catch ex As Exception
            ' A thrown exception yields 0, and the caller then keeps the account's previous WN8.
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Treats the value as seconds after the Unix epoch, e.g. "86400" gives exactly one day after
    ''' it; no time-zone shift is applied.
    ''' </summary>
    Private Function ВосстановитьВремяWG(интервал As String) As Date
        Dim epochDate As Date = CDate("1970.01.01 00:00:00")
        Return DateAdd(DateInterval.Second, Convert.ToInt64(интервал), epochDate)
    End Function

    ''' <summary>
    ''' Rates one battle of one participant from the replay: the vehicle in slot "0" supplies the
    ''' tank id, and the battle's own damage, spotting, frags, defence and win are compared with one
    ''' battle's expected values. It returns -1 when the vehicle, its tags or its typeCompDescr are
    ''' missing.
    ''' </summary>
    Public Function ПолучитьРейтингWN8дляОдногоБоя_2021(battleID As String) As Integer
        If ThisReplay.Arena.Gamers(battleID).Vehicles.ContainsKey("0") = False Then Return -1
        If ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags.Count = 0 Then Return -1
        Dim typeCompDescr As String = ""
        If ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags.ContainsKey("typeCompDescr") Then
            typeCompDescr = ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags("typeCompDescr")
        End If
        If typeCompDescr = "" Then Return -1

        Dim БД As New Cls_GetWotData
        ' The tank id may be replaced by another before lookup, so expected values come from
        ' whichever id Cls_GetWotData returns.
        typeCompDescr = БД.Подменить_typeCompDescr_ДляСтаты_ЕслиНужно(typeCompDescr)

        Dim expDamage As Double = ПолучитьОжидаемоеЗначениеДляТанка(typeCompDescr, "expDamage")
        Dim expSpot As Double = ПолучитьОжидаемоеЗначениеДляТанка(typeCompDescr, "expSpot")
        Dim expFrag As Double = ПолучитьОжидаемоеЗначениеДляТанка(typeCompDescr, "expFrag")
        Dim expDef As Double = ПолучитьОжидаемоеЗначениеДляТанка(typeCompDescr, "expDef")
        ' Converted from a percentage to a fraction of one battle, matching wins_SUMM of 0 or 1.
        Dim expWinRate As Double = ПолучитьОжидаемоеЗначениеДляТанка(typeCompDescr, "expWinRate") / 100

        Dim damage_dealt_SUMM As Double = ThisReplay.Arena.Gamers(battleID).Result.НанесеноУрона
        Dim frags_SUMM As Double = ThisReplay.Arena.Gamers(battleID).Result.Фрагов
        Dim spotted_SUMM As Double = ThisReplay.Arena.Gamers(battleID).Result.Засвечено
        Dim dropped_capture_points_SUMM As Double = ThisReplay.Arena.Gamers(battleID).Result.СбитоОчковЗахватаБазы
        Dim wins_SUMM As Double = 0
        ' The win counts 1 when the participant's team is flagged as the winner in RollResult.
        If ThisReplay.RollResult.TeamsResult(ThisReplay.Arena.Gamers(battleID).Team).ЭтаКомандаВыиграла Then wins_SUMM = 1

        Try
            ' The rating is truncated, not rounded, e.g. 1564.9 becomes 1564.
            Dim WN8 As Integer = Math.Truncate(РассчитатьРейтингWN8(damage_dealt_SUMM, expDamage, spotted_SUMM, expSpot, frags_SUMM, expFrag, dropped_capture_points_SUMM, expDef, wins_SUMM, expWinRate))
            Return WN8
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Rates one battle on the EFF scale. It uses the non-2021 EFF table for the tier, returns -1
    ''' when the tank is not listed there, and passes one battle, so the averages equal this
    ''' battle's own numbers.
    ''' </summary>
    Public Function ПолучитьРейтингEFFдляОдногоБоя_2021(battleID As String) As Integer
        If ThisReplay.Arena.Gamers(battleID).Vehicles.ContainsKey("0") = False Then Return -1
        If ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags.Count = 0 Then Return -1
        Dim typeCompDescr As String = ""
        If ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags.ContainsKey("typeCompDescr") Then
            typeCompDescr = ThisReplay.Arena.Gamers(battleID).Vehicles("0").Tags("typeCompDescr")
        End If
        If typeCompDescr = "" Then Return -1

        Dim БД As New Cls_GetWotData
        typeCompDescr = БД.Подменить_typeCompDescr_ДляСтаты_ЕслиНужно(typeCompDescr)

        Dim КнигаСтатистик As New cls_DATA_statistics
        Dim index_eff As Integer = КнигаСтатистик.ПолучитьИндексEFF(typeCompDescr)
        If index_eff = -1 Then Return -1

        ' Column 1 of the EFF table is used as the tier, as in the account calculation.
        Dim tier As Double = КнигаСтатистик.ПолучитьЗначениеEFF(index_eff, 1)
        Dim damage_dealt As Double = ThisReplay.Arena.Gamers(battleID).Result.НанесеноУрона
        Dim frags As Double = ThisReplay.Arena.Gamers(battleID).Result.Фрагов
        Dim spotted As Double = ThisReplay.Arena.Gamers(battleID).Result.Засвечено
        Dim dropped_capture_points As Double = ThisReplay.Arena.Gamers(battleID).Result.СбитоОчковЗахватаБазы
        Dim capture_points As Double = ThisReplay.Arena.Gamers(battleID).Result.ПолученоОчковЗахватаБазы

        Try
            Dim EFF As Integer = CInt(Math.Truncate(РассчитатьРейтингEFF(tier, damage_dealt, frags, spotted, capture_points, dropped_capture_points, 1)))
            Return EFF
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Rates a series of battles keyed by tank id. Tanks missing from the WN8 table are skipped,
    ''' and each remaining tank adds its actual totals and its expected values times its battle
    ''' count, as in the account calculation.
    ''' </summary>
    Public Function ПолучитьРейтингWN8дляСерииБоёв_2022(VehiclesResults As Dictionary(Of String, Cls_MiniStatistics)) As Integer
        Dim КнигаСтатистик As New cls_DATA_statistics

        Dim damage_dealt_SUMM As Double = 0.0
        Dim spotted_SUMM As Double = 0.0
        Dim frags_SUMM As Double = 0.0
        Dim dropped_capture_points_SUMM As Double = 0.0
        Dim wins_SUMM As Double = 0.0
        Dim expDmg_SUMM As Double = 0.0
        Dim expSpot_SUMM As Double = 0.0
        Dim expFrage_SUMM As Double = 0.0
        Dim expDef_SUMM As Double = 0.0
        Dim expWin_SUMM As Double = 0.0

        For Each sessionVehicle In VehiclesResults.Keys
            Dim tank_index As Integer = КнигаСтатистик.ПолучитьИндексWN8(sessionVehicle)
            If tank_index = -1 Then Continue For

            damage_dealt_SUMM += VehiclesResults(sessionVehicle).damage_dealt
            spotted_SUMM += VehiclesResults(sessionVehicle).spotted
            frags_SUMM += VehiclesResults(sessionVehicle).frags
            dropped_capture_points_SUMM += VehiclesResults(sessionVehicle).dropped_capture_points
            wins_SUMM += VehiclesResults(sessionVehicle).wins

            Dim all_battles = VehiclesResults(sessionVehicle).battles
            expDmg_SUMM += all_battles * ПолучитьОжидаемоеЗначениеДляТанка(sessionVehicle, "expDamage")

            expSpot_SUMM += all_battles * ПолучитьОжидаемоеЗначениеДляТанка(sessionVehicle, "expSpot")

            expFrage_SUMM += all_battles * ПолучитьОжидаемоеЗначениеДляТанка(sessionVehicle, "expFrag")

            expDef_SUMM += all_battles * ПолучитьОжидаемоеЗначениеДляТанка(sessionVehicle, "expDef")

            ' Expected win rate is converted from a percentage and weighted by battles, e.g. 50
            ' over 10 battles adds 5 expected wins.
            expWin_SUMM += all_battles * (ПолучитьОжидаемоеЗначениеДляТанка(sessionVehicle, "expWinRate") / 100)
        Next

        Try
            Dim WN8_SUMM As Integer = Math.Truncate(РассчитатьРейтингWN8(damage_dealt_SUMM, expDmg_SUMM, spotted_SUMM, expSpot_SUMM, frags_SUMM, expFrage_SUMM, dropped_capture_points_SUMM, expDef_SUMM, wins_SUMM, expWin_SUMM))
            Return WN8_SUMM
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' The tier passed to EFF is vehicleLevel divided by battles, e.g. vehicleLevel 26 over 3
    ''' battles gives about 8.67. The totals are averaged over the same battle count inside
    ''' РассчитатьРейтингEFF, and the result is truncated.
    ''' </summary>
    Public Function ПолучитьРейтингEFFдляСерииБоёв_2022(SummaryResults As Cls_MiniStatistics) As Integer
        Dim vehicleEFF_tier As Double = SummaryResults.vehicleLevel / SummaryResults.battles
        Dim damage_dealt As Double = SummaryResults.damage_dealt
        Dim frags As Double = SummaryResults.frags
        Dim spotted As Double = SummaryResults.spotted
        Dim dropped_capture_points As Double = SummaryResults.dropped_capture_points
        Dim capture_points As Double = SummaryResults.capture_points

        Try
            Dim EFF As Integer = CInt(Math.Truncate(РассчитатьРейтингEFF(vehicleEFF_tier, damage_dealt, frags, spotted, capture_points, dropped_capture_points, SummaryResults.battles)))
            Return EFF
        Catch ex As Exception
            Return -1
        End Try
    End Function

#Region "Rating Config"
    ''' <summary>
    ''' The lowest WN8 bound is set far below any real rating.
    ''' </summary>
    Private Property WN8_1_very_bad As Integer = -9999999
    Private Property WN8_2_bad As Integer = 542
    Private Property WN8_3_normal As Integer = 1051
    Private Property WN8_4_good As Integer = 1648
    Private Property WN8_5_very_good As Integer = 2526
    Private Property WN8_6_unique As Integer = 3485
    ''' <summary>
    ''' Thresholds are checked from the top down with strict "greater than", so a rating equal to a
    ''' bound falls into the tier below, e.g. 1648 is not above 1648 but is above 1051 and gets
    ''' col_3_normal.
    ''' </summary>
    Public Function SetWN8color(рейтинг As Integer) As Color
        Select Case рейтинг
            Case Is > WN8_6_unique
                Return col_6_unique
            Case Is > WN8_5_very_good
                Return col_5_very_good
            Case Is > WN8_4_good
                Return col_4_good
            Case Is > WN8_3_normal
                Return col_3_normal
            Case Is > WN8_2_bad
                Return col_2_bad
            Case Is > WN8_1_very_bad
                Return col_1_very_bad
        End Select
    End Function

    Private Property WGR_1_very_bad As Integer = 0
    Private Property WGR_2_bad As Integer = 3115
    Private Property WGR_3_normal As Integer = 5034
    Private Property WGR_4_good As Integer = 7111
    Private Property WGR_5_very_good As Integer = 9392
    Private Property WGR_6_unique As Integer = 10823
    ''' <summary>
    ''' The rating comes in as text; CInt converts it, and anything that fails to convert is treated
    ''' as 0 before the same top-down comparison, e.g. "7111" lands in col_3_normal.
    ''' </summary>
    Public Function SetWGRcolor(рейтинг As String) As Color
        Dim my_value As Integer
        Try
            my_value = CInt(рейтинг)
        Catch ex As Exception
            my_value = 0
        End Try
        Select Case my_value
            Case Is > WGR_6_unique
                Return col_6_unique
            Case Is > WGR_5_very_good
                Return col_5_very_good
            Case Is > WGR_4_good
                Return col_4_good
            Case Is > WGR_3_normal
                Return col_3_normal
            Case Is > WGR_2_bad
                Return col_2_bad
            Case Is > WGR_1_very_bad
                Return col_1_very_bad
        End Select
    End Function

    Private Property EFF_1_very_bad As Integer = -9999999
    Private Property EFF_2_bad As Integer = 615
    Private Property EFF_3_normal As Integer = 891
    Private Property EFF_4_good As Integer = 1190
    Private Property EFF_5_very_good As Integer = 1553
    Private Property EFF_6_unique As Integer = 1889
    ''' <summary>
    ''' Same strict top-down comparison as the other colours, e.g. 1553 is not above 1553 and so
    ''' gets col_4_good.
    ''' </summary>
    Public Function SetEFcolor(рейтинг As Integer) As Color
        Select Case рейтинг
            Case Is > EFF_6_unique
                Return col_6_unique
            Case Is > EFF_5_very_good
                Return col_5_very_good
            Case Is > EFF_4_good
                Return col_4_good
            Case Is > EFF_3_normal
                Return col_3_normal
            Case Is > EFF_2_bad
                Return col_2_bad
            Case Is > EFF_1_very_bad
                Return col_1_very_bad
        End Select
    End Function

    Private Property WIN_1_very_bad As Double = 0.0
    Private Property WIN_2_bad As Double = 46.27
    Private Property WIN_3_normal As Double = 49.15
    Private Property WIN_4_good As Double = 52.53
    Private Property WIN_5_very_good As Double = 57.77
    Private Property WIN_6_unique As Double = 63.34
    ''' <summary>
    ''' The win percentage arrives as text and is compared top down against the percentage bounds;
    ''' text that fails to convert is treated as 0.
    ''' </summary>
    Public Function SetWINcolor(рейтинг As String) As Color
        Dim my_value As Double
        Try
            ' The percentage is compared with its fraction kept. Example: 57.8 stays 57.8 and
            ' lands in the very good tier.
            my_value = CDbl(рейтинг)
        Catch ex As Exception
            my_value = 0
        End Try
        Select Case my_value
            Case Is > WIN_6_unique
                Return col_6_unique
            Case Is > WIN_5_very_good
                Return col_5_very_good
            Case Is > WIN_4_good
                Return col_4_good
            Case Is > WIN_3_normal
                Return col_3_normal
            Case Is > WIN_2_bad
                Return col_2_bad
            Case Is > WIN_1_very_bad
                Return col_1_very_bad
        End Select
    End Function
#End Region
End Class
