Imports System.IO

Partial Module Mod_MyReplays

    ''' <summary>
    ''' The module's tables: the rows of the detailed results table (caption, and the vehicle tags
    ''' it shows, several joined with "|"), the characters of nicks with their sort codes (a capital
    ''' letter sorts with its small one) and the folder of the typeCompDescr log.
    ''' </summary>
    Sub New()
        ' A module's Sub New runs once, before any of its members is first used, so these tables
        ' are filled before ПодробнаяТаблицаРезультатов_новый_UI or ПересчитатьНик reads them. The
        ' two row tables are parallel: index i of the captions matches index i of the tag codes.
        Fold_typeCompDescr = Path.Combine(GlobalPref.PrefsPath, "typeCompDescr")
        ЗаголовкиСтрокНовойТаблицы = {"Нанесено урона", "Опыт за бой", "Кредиты за бой", "Уничтожено противников",
            "Обнаружено противников", "Повреждено противников", "Выстрелы / попадания / пробития",
            "Урон по засвету / по гусле / по стану", "Заблокировано урона бронёй", "Получено урона",
            "Очки захвата / сбития захвата", "Пройдено километров"}
        КодыСтрокНовойТаблицы = {"damageDealt", "xp", "credits", "kills", "spotted", "damaged", "shots|directHits|piercings",
            "damageAssistedRadio|damageAssistedTrack|damageAssistedStun", "damageBlockedByArmor", "damageReceived",
            "capturePoints|droppedCapturePoints", "mileage"}
        ' знаки holds 37 characters: the ten digits, "_" at index 10 and the letters from index
        ' 11. прямойМассив appends the capitals of the letters, giving 63 one-character strings.
        ' Each entry's code is 10 plus the index of its lower-case form, so a capital gets the
        ' same code as its small letter. For example, "a" and "A" both give 21, "0" gives 10 and
        ' "z" gives 46. Every code has two digits, so comparing the codes as strings keeps their
        ' numeric order.
        Dim знаки As String = "0123456789_abcdefghijklmnopqrstuvwxyz"
        прямойМассив = (знаки & знаки.Substring(11).ToUpperInvariant()).Select(Function(c) CStr(c)).ToArray()
        сортировочныйМассив = прямойМассив.Select(Function(c) CStr(10 + знаки.IndexOf(c.ToLowerInvariant()))).ToArray()
    End Sub

    ''' <summary>
    ''' Moves the parsed blocks into the replay's parts. The first block (the battle's start) gives
    ''' CommonTags, the gamers with their tags and teams, the author, the client version and the
    ''' server's cluster; the results object of a full replay gives each vehicle's results, the
    ''' accounts, the squads and the awards; the vehicles' end state gives the tags with "_END".
    ''' </summary>
    Private Sub МигрироватьРеплей()
        ' The first parsed object must exist. If ReplayObjects is empty this throws, ВыполнитьШаг
        ' records the error, and ПрочитатьРеплей stops reading.
        Dim начало As ДжейсонОбъект = ReplayObjects(0)
        Dim статус As Cls_WR_MigrateStatus = ThisReplay.MigrateStatus

        ' The start block's tags are assigned and so overwrite. Every later source goes through
        ' ДобавитьНедостающиеТеги, which only fills missing keys, so on a conflict the start
        ' block's value wins.
        For Each тег In начало.Кортежи
            ThisReplay.CommonTags(тег.Key) = тег.Value
        Next
        статус.CommonTags_Block0 = начало.Кортежи.Count
        If начало.Словари.ContainsKey("serverSettings") Then
            ДобавитьНедостающиеТеги(ThisReplay.CommonTags, начало.Словари("serverSettings").Кортежи)
            статус.CommonTags_Block0_serverSettings = начало.Словари("serverSettings").Кортежи.Count
        End If

        ' ThisReplay is created new for each file, so these two adds meet an empty dictionary.
        ' Creating teams "1" and "2" up front lets later lookups of either team succeed even when
        ' a team has no gamers.
        ThisReplay.Arena.TeamPrefs.Add("1", New Cls_WR_TeamPreferences)
        ThisReplay.Arena.TeamPrefs.Add("2", New Cls_WR_TeamPreferences)
        ' "vehicles" is required, and each of its keys is a battle id. A start block without it
        ' throws here and stops the reading.
        For Each battleId As String In начало.Словари("vehicles").Словари.Keys
            Dim данные As ДжейсонОбъект = начало.Словари("vehicles").Словари(battleId)
            ' Each gamer's entry must carry "team" and "vehicleType", or the Tags lookups below
            ' throw. The vehicle type's ":" becomes "-", so "ussr:R04_T-34" is stored as
            ' "ussr-R04_T-34".
            Dim игрок As New Cls_WR_Gamer With {.BattleID = battleId}
            ДобавитьНедостающиеТеги(игрок.Tags, данные.Кортежи)
            игрок.Team = игрок.Tags("team")
            игрок.VehicleType = Replace(игрок.Tags("vehicleType"), ":", "-")
            ' Only the first element of the badges list is read. It is an array kept as text, and
            ' its items are stored under keys "0", "1" and so on, in order.
            If данные.ПеречисленияПростые.ContainsKey("badges") AndAlso данные.ПеречисленияПростые("badges").Count > 0 Then
                Dim значки As String() = ЭлементыМассива(данные.ПеречисленияПростые("badges")(0))
                For i = 0 To значки.Length - 1
                    игрок.Badge.Tags.Add(CStr(i), значки(i))
                Next
            End If
            игрок.Vehicles.Add("0", New Cls_WR_GamerVehicle)
            ' Every gamer enters with vehicle "0". МигрироватьРезультаты adds further numbers when
            ' a gamer drove more than one vehicle.
            ThisReplay.Arena.Gamers.Add(battleId, игрок)
            ' A team number other than "1" or "2" gets its preferences when it is first seen.
            If Not ThisReplay.Arena.TeamPrefs.ContainsKey(игрок.Team) Then ThisReplay.Arena.TeamPrefs.Add(игрок.Team, New Cls_WR_TeamPreferences)
            ThisReplay.Arena.TeamPrefs(игрок.Team).ИгрокиЭтойКоманды.Add(battleId)
            ' When two gamers share a name, the later one overwrites the earlier. The author's
            ' playerName is resolved through this map below, so a name that matches no gamer
            ' throws there.
            If игрок.Tags.ContainsKey("name") Then ThisReplay.Matrix.Nickname_BattleId(игрок.Tags("name")) = battleId
        Next
        статус.Gamers_Block0_vehicles = ThisReplay.Arena.Gamers.Count

        ' "playerID" and "playerName" must be present in CommonTags. The author's account is
        ' recorded before the results are read, so under ЗаписатьСчёт's first-wins rule the
        ' author's pairing comes first.
        ThisReplay.Author.WgId = ThisReplay.CommonTags("playerID")
        ThisReplay.Author.BattleId = ThisReplay.Matrix.Nickname_BattleId(ThisReplay.CommonTags("playerName"))
        ЗаписатьСчёт(ThisReplay.Author.WgId, ThisReplay.Author.BattleId)

        ' Object 1 holds the results and object 2 the vehicles' end state. With only the start
        ' block present, neither is migrated.
        If ReplayObjects.Count > 1 Then МигрироватьРезультаты(ReplayObjects(1))
        If ReplayObjects.Count > 2 Then
            ' Battle ids that are not among the start block's gamers are skipped. Each end tag is
            ' assigned under its name plus "_END", so for example "health" is stored as
            ' "health_END".
            For Each battleId As String In ReplayObjects(2).Словари.Keys
                If Not ThisReplay.Arena.Gamers.ContainsKey(battleId) Then Continue For
                For Each тег In ReplayObjects(2).Словари(battleId).Кортежи
                    ThisReplay.Arena.Gamers(battleId).Tags(тег.Key & "_END") = тег.Value
                Next
                статус.Gamers_Block2_battleId_ENDtags += 1
            Next
        End If

        ' The author's battle id must be among the gamers, otherwise this lookup throws.
        Dim автор As Cls_WR_Gamer = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId)
        ThisReplay.Author.Team = автор.Team
        If автор.Tags.ContainsKey("prebattleID") Then ThisReplay.Author.SquadId = автор.Tags("prebattleID")
        ' A squad id one character long, such as "0", counts as no squad.
        If ThisReplay.Author.SquadId.Length > 1 Then
            For Each игрок In ThisReplay.Arena.Gamers.Values
                ' Squad mates are the other gamers with the same prebattleID. They are added in
                ' the order Gamers enumerates, and the detailed table shows only the first two.
                If игрок.BattleID <> автор.BattleID AndAlso игрок.Tags.ContainsKey("prebattleID") AndAlso игрок.Tags("prebattleID") = ThisReplay.Author.SquadId Then
                    ThisReplay.Author.Squaders.Add(игрок.BattleID)
                End If
            Next
        End If

        ЗаписатьВерсиюКлиента()
        ' Without a serverName tag, ServerCluster keeps whatever value it had before.
        If ThisReplay.CommonTags.ContainsKey("serverName") Then
            ThisReplay.Arena.ServerPrefs.ServerCluster = New cls_DATA_servers().ВычислитьКластер(ThisReplay.CommonTags("serverName"))
        End If
    End Sub

    ''' <summary>
    ''' The results object: its common and personal (avatar) tags, each vehicle's results (one
    ''' entry for each vehicle a gamer drove), the accounts of the players and their squads.
    ''' </summary>
    Private Sub МигрироватьРезультаты(итоги As ДжейсонОбъект)
        ' Tag sources are applied in a fixed order (common, then the avatar, then vehicles, then
        ' players). Because each source only fills missing keys, earlier sources take priority.
        Dim статус As Cls_WR_MigrateStatus = ThisReplay.MigrateStatus
        If итоги.Словари.ContainsKey("common") Then
            For Each тег In итоги.Словари("common").Кортежи
                ' The readers take the common tags both as CommonTags and flattened as "common" & name.
                итоги.Кортежи("common" & тег.Key) = тег.Value
                ' A key that the start block already set is kept; the common block only adds keys
                ' that are new.
                If Not ThisReplay.CommonTags.ContainsKey(тег.Key) Then ThisReplay.CommonTags.Add(тег.Key, тег.Value)
            Next
            статус.CommonTags_Block1_common = итоги.Словари("common").Кортежи.Count
        End If
        ' A "personal" object without an "avatar" inside it contributes nothing.
        If итоги.Словари.ContainsKey("personal") AndAlso итоги.Словари("personal").Словари.ContainsKey("avatar") Then
            ДобавитьНедостающиеТеги(ThisReplay.CommonTags, итоги.Словари("personal").Словари("avatar").Кортежи)
            статус.CommonTags_Block1_personal_avatar = итоги.Словари("personal").Словари("avatar").Кортежи.Count
        End If

        If итоги.Словари.ContainsKey("vehicles") Then
            ' Each battle id maps to its vehicles, keyed by number: 0 for the first vehicle, and
            ' higher numbers for vehicles taken later in the battle.
            For Each battleId As String In итоги.Словари("vehicles").ПеречисленияОбъектов.Keys
                If Not ThisReplay.Arena.Gamers.ContainsKey(battleId) Then Continue For
                Dim игрок As Cls_WR_Gamer = ThisReplay.Arena.Gamers(battleId)
                Dim машины = итоги.Словари("vehicles").ПеречисленияОбъектов(battleId)
                ' More than one vehicle for any gamer marks the battle as one with vehicle
                ' changes. Enrich_UI_Prefs then withholds the minimap and the chronicle.
                If машины.Count > 1 Then ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин = True
                статус.Gamers_Block1_vehicles_RollOutCount += машины.Count
                For Each номер As Integer In машины.Keys
                    Dim машина As ДжейсонОбъект = машины(номер)
                    ' Vehicle "0" already exists from the start block. Any other number is created
                    ' here, and its tags only fill missing keys.
                    If Not игрок.Vehicles.ContainsKey(CStr(номер)) Then игрок.Vehicles.Add(CStr(номер), New Cls_WR_GamerVehicle)
                    ДобавитьНедостающиеТеги(игрок.Vehicles(CStr(номер)).Tags, машина.Кортежи)
                    ' Only vehicle 0 links typeCompDescr and the gamer's vehicleType, in both
                    ' directions. ЗаполнитьМиниРеплей later reads the vehicleType-to-typeCompDescr
                    ' direction for the author.
                    If номер = 0 AndAlso машина.Кортежи.ContainsKey("typeCompDescr") Then
                        ThisReplay.Matrix.CollectionOf_typeCompDescr(машина.Кортежи("typeCompDescr")) = игрок.VehicleType
                        ThisReplay.Matrix.CollectionOf_vehicleType(игрок.VehicleType) = машина.Кортежи("typeCompDescr")
                    End If
                    ' An accountDBID of "0" marks a bot. ЗаписатьСчёт skips "0", so bots never
                    ' enter the account matrix.
                    If машина.Кортежи.ContainsKey("accountDBID") Then
                        If машина.Кортежи("accountDBID") = "0" Then ThisReplay.Arena.RollPrefs.ВБоюЕстьБоты = True
                        ЗаписатьСчёт(машина.Кортежи("accountDBID"), battleId)
                    End If
                    If машина.ПеречисленияПростые.ContainsKey("achievements") Then
                        ' For example, "[79,2]" sets AchievmentTags("79") to "2", and a one-item
                        ' array stores "". A later entry with the same key overwrites the earlier
                        ' one. The status counter counts vehicles that have achievements, not the
                        ' achievements themselves.
                        For Each награда As String In машина.ПеречисленияПростые("achievements").Values
                            Dim пара As String() = ЭлементыМассива(награда)
                            игрок.AchievmentTags(пара(0)) = If(пара.Length > 1, пара(1), "")
                        Next
                        статус.Gamers_Block1_vehicles_achievements += 1
                    End If
                Next
                статус.Gamers_Block1_vehicles += 1
            Next
        End If

        If итоги.Словари.ContainsKey("players") Then
            ' Players are keyed by account id. This loop must follow the vehicles loop, because
            ' only accounts that ЗаписатьСчёт has already paired with a battle id get their tags.
            For Each wgId As String In итоги.Словари("players").Словари.Keys
                If Not ThisReplay.Matrix.WgId_BattleId.ContainsKey(wgId) Then Continue For
                ДобавитьНедостающиеТеги(ThisReplay.Arena.Gamers(ThisReplay.Matrix.WgId_BattleId(wgId)).Tags, итоги.Словари("players").Словари(wgId).Кортежи)
                статус.Gamers_Block1_players += 1
            Next
        End If
        ' Only the count of avatars is recorded here. Enrich_RangSchevron reads their data later.
        If итоги.Словари.ContainsKey("avatars") Then статус.Gamers_Block1_avatars = итоги.Словари("avatars").Словари.Count
        статус.WgId_BattleId_Matrix = ThisReplay.Matrix.WgId_BattleId.Count
    End Sub

    ''' <summary>
    ''' The client version from clientVersionFromXml (e.g. "World of Tanks v.1.19.0.0 #1234"), and
    ''' the versions the picture and text lookups use.
    ''' </summary>
    Private Sub ЗаписатьВерсиюКлиента()
        Dim версия As Cls_WR_ClientVersion = ThisReplay.ClientVersion
        ' A missing clientVersionFromXml tag becomes "", and every version below is then derived
        ' from an empty string.
        Dim изXml As String = If(ThisReplay.CommonTags.ContainsKey("clientVersionFromXml"), ThisReplay.CommonTags("clientVersionFromXml"), "")
        версия.FromXml = изXml
        If ThisReplay.CommonTags.ContainsKey("clientVersionFromExe") Then версия.FromExe = ThisReplay.CommonTags("clientVersionFromExe")
        Dim начало As Integer = изXml.IndexOf("v.")
        версия.Basic = If(начало > -1, изXml.Substring(начало + 2), изXml)
        версия.TwoDots = версия.BasicNoBuild
        ' ForPlay is computed before the lookups below, because each of them takes it as input.
        ' ForMapMini simply shares its value.
        Dim клиент As New Cls_WOT_клиент
        версия.LongDigits = клиент.ВычислитьLongВерсииКлиента(версия.Basic)
        версия.ForPlay = клиент.ОбрезатьНольСправаНомераВерсии(версия.BasicNoBuild)
        версия.ForMapMini = версия.ForPlay
        ' Each picture or description lookup maps ForPlay to the version its data is kept under.
        Dim WD As New Cls_GetWotData
        версия.ForTankIcon = WD.ВычислитьВерсиюДляИконкиТанка(версия.ForPlay)
        версия.ForTankIconBig = WD.ВычислитьВерсиюДляБольшойИконкиТанка(версия.ForPlay)
        версия.ForTankDescr = WD.ВычислитьВерсиюДляОписанияТанка(версия.ForPlay)
        версия.ForAchievementBig = WD.ВычислитьВерсию_AchievementBig_String(версия.ForPlay)
        версия.ForMapStats = WD.ВычислитьВерсию_StatsMap_Long(версия.ForPlay)
    End Sub

    Private Sub ЗаписатьСчёт(wgId As String, battleId As String)
        ' Empty and "0" account ids are ignored. The first battle id recorded for an account wins,
        ' and later calls for the same account change nothing. The battle id must already be a key
        ' in Gamers, or the last line throws.
        If wgId = "" OrElse wgId = "0" OrElse ThisReplay.Matrix.WgId_BattleId.ContainsKey(wgId) Then Exit Sub
        ThisReplay.Matrix.WgId_BattleId.Add(wgId, battleId)
        ThisReplay.Matrix.BattleId_WgId(battleId) = wgId
        ThisReplay.Arena.Gamers(battleId).WG_ID = wgId
    End Sub

    Private Sub ДобавитьНедостающиеТеги(куда As Dictionary(Of String, String), откуда As Dictionary(Of String, String))
        ' Keys already present are never overwritten. Every migration source relies on this, so
        ' the first source to supply a tag wins.
        For Each тег In откуда
            If Not куда.ContainsKey(тег.Key) Then куда.Add(тег.Key, тег.Value)
        Next
    End Sub

    ''' <summary>
    ''' The elements of a JSON array kept as text by the parser, e.g. "[79,2]" gives "79" and "2".
    ''' </summary>
    Private Function ЭлементыМассива(текст As String) As String()
        ' Only the outer brackets are stripped. The text is split on commas, and spaces and double
        ' quotes are trimmed from each item. For example, "[\"a\", 3]" gives "a" and "3", while
        ' "[]" gives an empty array.
        Return текст.Trim("["c, "]"c).Split({","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) x.Trim().Trim(""""c)).ToArray()
    End Function

    ''' <summary>
    ''' SetOneVehicleInfo for every vehicle of every gamer, and in developer mode the check of its
    ''' typeCompDescr.
    ''' </summary>
    Private Sub ЗаписатьИнфоМашин()
        For Each игрок In ThisReplay.Arena.Gamers.Values
            ' The keys are copied with ToList first, so the loop is not enumerating the dictionary
            ' itself while the calls run. Each key is a numeric string that CInt turns back into
            ' the vehicle number.
            For Each номер As String In игрок.Vehicles.Keys.ToList()
                SetOneVehicleInfo(игрок.BattleID, игрок.VehicleType, CInt(номер))
                ' The typeCompDescr check runs only in developer mode, and only for vehicles that
                ' carry that tag.
                If GlobalPref.РежимРазработчикаВключен AndAlso игрок.Vehicles(номер).Tags.ContainsKey("typeCompDescr") Then
                    Чекнуть_typeCompDescr_ЕслиМожно(игрок.Vehicles(номер).Tags("typeCompDescr"), игрок.VehicleType)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The replay's summary for the collection (ThisReplay.MiniReplay). MiniKey names the battle
    ''' (its date, map and author), so the same replay in several files has one key.
    ''' </summary>
    Private Sub ЗаполнитьМиниРеплей()
        Dim мини As Cls_Mini_OneReplay = ThisReplay.MiniReplay
        Dim автор As Cls_WR_Gamer = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId)
        ' The author's first vehicle gives the vehicle name, type, tier and nation for the
        ' summary.
        Dim машина As Cls_WR_VehiclePreferences = автор.Vehicles(автор.GetVehiclesFirstKey()).Prefs
        мини.MiniKey = ThisReplay.Arena.RollDate.ДатаКакЧисло & "_" & ThisReplay.CommonTags("mapName") & "_" & ThisReplay.Author.WgId
        мини.AuthorName = автор.Name
        мини.AuthorWgId = ThisReplay.Author.WgId
        мини.AuthorCluster = If(ThisReplay.Matrix.WgId_Cluster.ContainsKey(ThisReplay.Author.WgId), ThisReplay.Matrix.WgId_Cluster(ThisReplay.Author.WgId), ThisReplay.Arena.ServerPrefs.ServerCluster)
        мини.AuthorClan = автор.ClanAbbrev
        мини.AuthorInSquad = If(ThisReplay.Author.Squaders.Count > 0, 1, 0)
        мини.AuthorIsAlive = If(автор.IsAlive, 1, 0)
        мини.Roll_VersionWithoutBuild = ThisReplay.ClientVersion.BasicNoBuild
        мини.Roll_VersionTwoDots = ThisReplay.ClientVersion.TwoDots
        мини.Roll_VersionOnlyBuild = ThisReplay.ClientVersion.OnlyBuild
        мини.Roll_Cluster = ThisReplay.Arena.ServerPrefs.ServerCluster
        мини.Roll_Server = ThisReplay.Arena.ServerPrefs.ServerName
        мини.Roll_Level = CStr(ThisReplay.Arena.RollPrefs.Уровеньбоя)
        мини.Roll_GameMode = ThisReplay.Arena.RollPrefs.РежимИгры
        мини.Roll_BattleType = ThisReplay.Arena.RollPrefs.ВидБоя
        мини.Roll_FromRandomMode = ThisReplay.Arena.RollPrefs.ИдётВСтатистикуСлучайныхБоёв
        мини.Roll_Map = ThisReplay.Arena.MapPrefs.КодКарты
        мини.Roll_MapRu = ThisReplay.Arena.MapPrefs.РусскоеИмяКарты
        мини.Roll_Vehicle = автор.VehicleType
        мини.Roll_VehicleName = машина.Машина
        мини.Roll_VehicleType = машина.ТипТехники
        мини.Roll_VehicleLevel = машина.УровеньМашины
        мини.Roll_VehicleNation = машина.НацияМашины
        мини.Roll_DateTime = ThisReplay.Arena.RollDate.DateTimeXml.ToString("yyyy-MM-dd HH:mm:ss")
        ' This is set only when the author's vehicle 0 supplied a typeCompDescr. CInt throws if
        ' that value is not numeric.
        If ThisReplay.Matrix.CollectionOf_vehicleType.ContainsKey(автор.VehicleType) Then мини.RollTypeCompDescr = CInt(ThisReplay.Matrix.CollectionOf_vehicleType(автор.VehicleType))
        ' A replay without results stops here, so every result field keeps its default value.
        If ThisReplay.FileOnHdd.IsNotFullReplay Then Exit Sub

        ' The opposing team is "2" when the author is in team "1", and "1" for any other team. For
        ' example, an author in team "2" is compared with team "1".
        Dim нашиИтоги As TeamResult = ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team)
        Dim чужиеИтоги As TeamResult = ThisReplay.RollResult.TeamsResult(If(ThisReplay.Author.Team = "1", "2", "1"))
        мини.Roll_BattleResult = нашиИтоги.РезультатБоя
        мини.Roll_Ended = нашиИтоги.РезультатБояРасширенно
        мини.Roll_BattleScore = нашиИтоги.УничтоженоПротивников & ":" & чужиеИтоги.УничтоженоПротивников
        мини.Roll_AllyClan = нашиИтоги.ИмяКоманды
        мини.Roll_EnemyClan = чужиеИтоги.ИмяКоманды
        мини.Roll_BattleLen = ThisReplay.RollResult.Продолжительность
        мини.Roll_BattleLenSec = CInt(ThisReplay.RollResult.Duration)
        мини.ResultItsWin = If(нашиИтоги.ЭтаКомандаВыиграла, 1, 0)

        ' ResultAssistForMarks takes the largest of the three assists. For example, tracks 800,
        ' radio 1200 and stun 0 give 1200.
        Dim итог As Cls_WR_GamerResult = автор.Result
        мини.ResultFrags = CStr(итог.Фрагов)
        мини.ResultDamage = CStr(итог.НанесеноУрона)
        мини.ResultAssistTracks = CStr(итог.ПереданоУронаПоГусле)
        мини.ResultAssistRadio = CStr(итог.ПереданоУронаПоЗасвету)
        мини.ResultAssistStun = CStr(итог.ПереданоУронаПоСтану)
        мини.ResultAssistForMarks = CStr(Math.Max(итог.ПереданоУронаПоГусле, Math.Max(итог.ПереданоУронаПоЗасвету, итог.ПереданоУронаПоСтану)))
        мини.ResultDamageBlock = CStr(итог.ЗаблокированоУрона)
        мини.ResultSpotted = CStr(итог.Засвечено)
        мини.ResultCapturePoints = итог.ПолученоОчковЗахватаБазы
        мини.ResultDroppedCapturePoints = итог.СбитоОчковЗахватаБазы
        мини.ResultFullXp = CStr(ThisReplay.RollResult.ОпытНаЛенту)
        мини.ResultCleanXp = CStr(ThisReplay.RollResult.ОпытЧистый)
        мини.ResultCleanMoney = CStr(ThisReplay.RollResult.СереброЧистыми)
        мини.ResultCrystal = CStr(ThisReplay.RollResult.ПолученоБон)
        мини.ResultGold = CStr(ThisReplay.RollResult.ПолученоЗолота)
        мини.ResultAchievmentsCount = автор.Achievments.Count
        мини.ResultAchievmentsWithYellowRibbon = CStr(ThisReplay.RollResult.МедалейСЛентой)
        мини.ResultMarksOnGun = CStr(ThisReplay.Author.Result.ПолученаОтметка)
        мини.ResultMarksOfMastery = CStr(ThisReplay.Author.Result.ПолученаСтепень)
        ' Both ratings are computed for the author's battle id alone.
        Dim рейтинги As New Cls_WR_StatisticsCalculator
        мини.ResultWN8 = рейтинги.ПолучитьРейтингWN8дляОдногоБоя_2021(ThisReplay.Author.BattleId)
        мини.ResultEfficiency = рейтинги.ПолучитьРейтингEFFдляОдногоБоя_2021(ThisReplay.Author.BattleId)
    End Sub

End Module
