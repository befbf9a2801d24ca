' Enriches the parsed replay held in ThisReplay with derived data: death-reason summaries,
' per-team totals, vehicle pictures and descriptions, badges, front-line ranks and author results
' for old clients. Every Enrich_ method reads and writes the shared ThisReplay graph, and several
' also index the raw ReplayObjects list at positions 1 and 4. The vehicle setters fill each
' vehicle's Prefs through Cls_GetWotData lookups keyed by the client version. The setters also
' raise flags on ThisReplay.Arena.RollPrefs and TeamPrefs that later readers rely on. In some read
' modes, unknown vehicles and typeCompDescr values are logged to marker files on disk.
Imports source.Mod_ОбщиеСтруктуры
Imports System.IO

Partial Module Mod_MyReplays

    ''' <summary>
    ''' Replay being enriched; every method here reads it without a null check, so it must be
    ''' assigned before any of them runs.
    ''' </summary>
    Public ThisReplay As Cls_WR__CurrentReplay
    ''' <summary>
    ''' Raw parsed objects of the replay file; methods index entries 1 and 4 directly.
    ''' </summary>
    Public ReplayObjects As List(Of ДжейсонОбъект)
    ''' <summary>
    ''' Output folder for typeCompDescr dumps. Both the existence check and the path-containment
    ''' check go through it, and an empty value resolves to the current directory in
    ''' ПутьВнутриПапки.
    ''' </summary>
    Private ReadOnly Fold_typeCompDescr As String

#Region "Перед началом"

    ''' <summary>
    ''' Builds a compact key of how players died, as "reason" x "count" pairs joined by "_" in
    ''' ascending reason order. Example: first-vehicle reasons -1, 2, 0, 2 give counts[0]=1 and
    ''' counts[2]=2, so the key is "0x1_2x2". It skips battles with vehicle switching and partial
    ''' replays, and the key stays unset in those cases.
    ''' </summary>
    Public Sub Enrich_DeathReasons()
        If ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин Then Exit Sub
        If ThisReplay.FileOnHdd.IsNotFullReplay Then Exit Sub

        Dim WD As New Cls_GetWotData

        Dim CompDescr As New Cls_CompDescr

        ' Counters indexed by reason code, so codes must lie in 0..100.
        Dim УничтоженоПоПричинам(100) As Integer
        Dim Макс = 0
        For Each ИД In ThisReplay.Arena.Gamers.Keys
            Dim ВБоюМашины = ThisReplay.Arena.Gamers(ИД).GetVehiclesFirstKey
            Dim НомерПричины = ThisReplay.Arena.Gamers(ИД).Vehicles(ВБоюМашины).Results.ПричинаУничтожения
            ' A reason of -1 marks a vehicle that was not destroyed; it is not counted and cannot
            ' raise Макс.
            If НомерПричины > -1 Then УничтоженоПоПричинам(НомерПричины) += 1
            If Макс < НомерПричины Then Макс = НомерПричины
        Next

        Dim СписокУничтоженипоПричинам = ""
        For i = 0 To Макс
            If УничтоженоПоПричинам(i) > 0 Then
                ' String.Count here is the character count, used as a non-empty test so "_"
                ' appears only between pairs.
                If СписокУничтоженипоПричинам.Count > 0 Then СписокУничтоженипоПричинам &= "_"
                СписокУничтоженипоПричинам &= "" & i & "x" & УничтоженоПоПричинам(i)
            End If
        Next

        ThisReplay.RollResult.ХешКодовУничтожения = СписокУничтоженипоПричинам

    End Sub

    ''' <summary>
    ''' Gate for Чекнуть_typeCompDescr: it acts only when the replay is read for typeCompDescr
    ''' search, developer mode is on and the dump folder exists.
    ''' </summary>
    Public Sub Чекнуть_typeCompDescr_ЕслиМожно(typeCompDescr As String, vehicleType As String)
        If ThisReplay.FileOnHdd.ReadMode <> GlobalPref.ReadModes.ForTypeCompDescrSearch Then Exit Sub
        If GlobalPref.РежимРазработчикаВключен AndAlso Directory.Exists(Fold_typeCompDescr) Then
            Чекнуть_typeCompDescr(typeCompDescr, vehicleType)
        End If
    End Sub

    ''' <summary>
    ''' Records a typeCompDescr once per client version. A marker file named after both values is
    ''' written, and a line "ver;vehicleType;typeCompDescr" is appended to the aggregate list.
    ''' Example: ver "1.2.3" with typeCompDescr "X" gives the marker "1-2-3_X.info". An existing
    ''' marker means the value was already recorded, so repeat calls add nothing.
    ''' </summary>
    Public Sub Чекнуть_typeCompDescr(typeCompDescr As String, vehicleType As String)
        Dim CompDescr As New Cls_CompDescr
        Dim AllUnknownTypeCompDescr As String = Path.Combine(Fold_typeCompDescr, "_all_unknown_typeCompDescr.txtxls")

        Dim ver As String = ThisReplay.ClientVersion.BasicNoBuild
        Dim FileName As String = Replace(ver, ".", "-") & "_" & typeCompDescr & ".info"
        Dim fileFullPath = Path.Combine(Fold_typeCompDescr, FileName)
        ' typeCompDescr comes from replay data; a name that resolves outside the folder, for
        ' example through "..", stops the write.
        If Not ПутьВнутриПапки(Fold_typeCompDescr, fileFullPath) Then Exit Sub

        If Not File.Exists(fileFullPath) Then

            Dim str = ver & ";" & vehicleType & ";" & typeCompDescr
            Dim InfoContent = "ver = " & ver & vbLf & "typeCompDescr = " & typeCompDescr & vbLf & "vehicleType = " & vehicleType

            IO.File.WriteAllText(fileFullPath, InfoContent, System.Text.Encoding.UTF8)

            ' The append works by reading the whole list and rewriting it with the new line after
            ' a line feed. If the file is missing, the new line becomes its whole content.
            If IO.File.Exists(AllUnknownTypeCompDescr) Then
                Dim str_all = IO.File.ReadAllText(AllUnknownTypeCompDescr, System.Text.Encoding.UTF8)
                str = str_all & vbLf & str
            End If

            IO.File.WriteAllText(AllUnknownTypeCompDescr, str, System.Text.Encoding.UTF8)

        End If

    End Sub

    ''' <summary>
    ''' Fills one vehicle's id, pictures and description, then updates battle-wide vehicle-class
    ''' flags, team countries and the author's nation. An empty vehicleType leaves everything
    ''' untouched.
    ''' </summary>
    Public Sub SetOneVehicleInfo(battleID As String, vehicleType As String, Optional num As Integer = 0)
        If vehicleType = "" Then Exit Sub

        Dim WD As New Cls_GetWotData

        ' If the requested slot is absent, the first key of Vehicles is used instead. When
        ' Vehicles is empty, num keeps its passed value.
        If Not ThisReplay.Arena.Gamers(battleID).Vehicles.ContainsKey(num) Then
            For Each battleId_char In ThisReplay.Arena.Gamers(battleID).Vehicles.Keys
                num = Convert.ToInt32(battleId_char)
                Exit For
            Next
        End If


        ' Onboarding variants are mapped to their regular vehicle ids, so icon and description
        ' lookups below use the regular vehicle's data.
        Select Case vehicleType
            Case "usa-A1118_M4_Thunderbolt_NewOnBoarding"
                vehicleType = "usa-A118_M4_Thunderbolt"
            Case "usa-A1006_M4A3E8_Sherman_NewOnBoarding"
                vehicleType = "usa-A06_M4A3E8_Sherman"
            Case "usa-A1041_M18_Hellcat_NewOnBoarding"
                vehicleType = "usa-A41_M18_Hellcat"
            Case "uk-GB1019_Sherman_Firefly_NewOnBoarding"
                vehicleType = "uk-GB19_Sherman_Firefly"
            Case "uk-GB1020_Crusader_NewOnBoarding"
                vehicleType = "uk-GB20_Crusader"
        End Select

        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.VehicleID = vehicleType

        SetOneVehiclePictures(battleID, vehicleType, num)

        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.СтрокаОписания = WD.ПолучитьСтрокуОписанийТанка(vehicleType, ThisReplay.ClientVersion.ForTankDescr)

        ' The class is read from Prefs after the description string has been assigned. Each known
        ' class sets its RollPrefs flag, and flags are only ever set to True here.
        Select Case ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ТипТехники
            Case "ТТ"
                ThisReplay.Arena.RollPrefs.ТехникаВБою_ТТ = True
            Case "ЛТ"
                ThisReplay.Arena.RollPrefs.ТехникаВБою_ЛТ = True
            Case "САУ"
                ThisReplay.Arena.RollPrefs.ТехникаВБою_САУ = True
            Case "ПТ"
                ThisReplay.Arena.RollPrefs.ТехникаВБою_ПТ = True
            Case "СТ"
                ThisReplay.Arena.RollPrefs.ТехникаВБою_СТ = True
            Case Else
                ' In unique-search mode an unrecognised class is logged once per vehicle type: a
                ' file named after the type is created, and the replay error is added only when
                ' that file did not yet exist.
                If ThisReplay.FileOnHdd.ReadMode = GlobalPref.ReadModes.ForUnicSearch Then
                    Dim Фолдер_UnknownVehicles = IO.Path.Combine(GlobalPref.PrefsPath, "UnknownVehicles")
                    If Not Directory.Exists(Фолдер_UnknownVehicles) Then Directory.CreateDirectory(Фолдер_UnknownVehicles)
                    Dim Файл_UnknownVehicles = IO.Path.Combine(Фолдер_UnknownVehicles, vehicleType)
                    If ПутьВнутриПапки(Фолдер_UnknownVehicles, Файл_UnknownVehicles) AndAlso Not File.Exists(Файл_UnknownVehicles) Then
                        File.WriteAllText(Файл_UnknownVehicles, vehicleType)
                        ThisReplay.AddError(NameOf(SetOneVehicleInfo), $"Неизвестный танк: ""{vehicleType}""")
                    End If
                End If
        End Select

        Dim team = ThisReplay.Arena.Gamers(battleID).Tags("team")
        Dim country = ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.СтранаМашины

        ' Country lists are kept per team without duplicates, and only when team prefs were built;
        ' otherwise this step is skipped.
        If ThisReplay.Arena.TeamPrefs.Count > 0 Then
            If Not ThisReplay.Arena.TeamPrefs(team).Страна.Contains(country) Then
                ThisReplay.Arena.TeamPrefs(team).Страна.Add(country)
            End If
        End If

        ' Only the author's vehicle sets the nation used for marks; for several calls on the
        ' author, the last one wins.
        If ThisReplay.Author.BattleId = battleID Then ThisReplay.Author.НацияДляОтметок = ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.НацияМашины
    End Sub

    ''' <summary>
    ''' Tells whether fullPath resolves inside baseFolder. The base gets exactly one trailing
    ''' separator, so "C:\a" accepts "C:\a\f" but rejects "C:\ab\f". The comparison ignores case,
    ''' and an empty base means the current directory.
    ''' </summary>
    Private Function ПутьВнутриПапки(baseFolder As String, fullPath As String) As Boolean
        Dim root = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder)).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim target = Path.GetFullPath(fullPath)
        Return target.StartsWith(root, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Sets the small, big and contour icon file names. The contour icon uses the same
    ''' client-version key as the small icon.
    ''' </summary>
    Public Sub SetOneVehiclePictures(battleID As String, vehicleType As String, num As Integer)
        Dim WD As New Cls_GetWotData


        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлИконкиМашины = WD.ПолучитьИмяФайла_ИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIcon)
        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлBigИконкиМашины = WD.ПолучитьИмяФайла_БольшаяИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIconBig)
        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлКонтурИконкиМашины = WD.ПолучитьИмяФайла_КонтурнаяИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIcon)
    End Sub

    ''' <summary>
    ''' Variant of SetOneVehicleInfo with no name mapping and no fallback slot. The slot num must
    ''' already exist, and class flags, team countries and the author nation are left unchanged.
    ''' </summary>
    Public Sub SetUnknownVehicleInfo(battleID As String, vehicleType As String, Optional num As Integer = 0)

        Dim WD As New Cls_GetWotData

        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.VehicleID = vehicleType


        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлИконкиМашины = WD.ПолучитьИмяФайла_ИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIcon)
        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлBigИконкиМашины = WD.ПолучитьИмяФайла_БольшаяИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIconBig)
        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.ФайлКонтурИконкиМашины = WD.ПолучитьИмяФайла_КонтурнаяИконкаТанка(vehicleType, ThisReplay.ClientVersion.ForTankIcon)

        ThisReplay.Arena.Gamers(battleID).Vehicles(num).Prefs.СтрокаОписания = WD.ПолучитьСтрокуОписанийТанка(vehicleType, ThisReplay.ClientVersion.ForTankDescr)
    End Sub

    ''' <summary>
    ''' Sums damage, kills and survivors per team into RollResult.TeamsResult, creating a TeamResult
    ''' the first time a team appears.
    ''' </summary>
    Public Sub Enrich_TeamsResult()

        For Each battleId In ThisReplay.Arena.Gamers.Keys
            With ThisReplay.Arena.Gamers(battleId)
                '3. ПостроитьКоманды
                Dim НанесеноУрона = .Result.НанесеноУрона
                Dim Фрагов = .Result.Фрагов

                ' With vehicle switching the reason stays "-1", so every player of such a battle
                ' counts as a survivor. Otherwise the reason of the last vehicle enumerated
                ' decides.
                Dim ПричинаУничтоженияТехники = "-1"
                If Not ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин Then
                    For Each num In .Vehicles.Keys
                        ПричинаУничтоженияТехники = CStr(.Vehicles(num).Results.ПричинаУничтожения)
                    Next
                End If
                Dim team = .Tags("team")
                Dim командаУжеЕсть = ThisReplay.RollResult.TeamsResult.ContainsKey(team)
                If Not командаУжеЕсть Then
                    Dim litleTeam As New TeamResult
                    If ПричинаУничтоженияТехники = "-1" Then
                        litleTeam.ВыжившихБойцов += 1
                    End If
                    litleTeam.НанесеноУрона += НанесеноУрона
                    litleTeam.УничтоженоПротивников += Фрагов
                    ThisReplay.RollResult.TeamsResult.Add(team, litleTeam)

                Else
                    If командаУжеЕсть = True Then
                        ' The total-fighters counter is incremented only for players after the
                        ' team's first one.
                        ThisReplay.RollResult.TeamsResult(team).ВсегоБойцов += 1
                        If ПричинаУничтоженияТехники = "-1" Then
                            ThisReplay.RollResult.TeamsResult(team).ВыжившихБойцов += 1
                        End If
                        ThisReplay.RollResult.TeamsResult(team).НанесеноУрона += НанесеноУрона
                        ThisReplay.RollResult.TeamsResult(team).УничтоженоПротивников += Фрагов
                    End If
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Delegates killer attribution to the arena.
    ''' </summary>
    Public Sub Enrich_Killers()
        ThisReplay.Arena.ЗаписатьУбийц()
    End Sub

    ''' <summary>
    ''' For the author with a single untagged vehicle, copies the tuples of the "personal"
    ''' dictionary in ReplayObjects(1) into that vehicle's tags. This happens only when more than
    ''' four raw objects exist and "personal" is non-empty.
    ''' </summary>
    Public Sub Enrich_AuthorResultForOldClients()

        Dim authorId = ThisReplay.Author.BattleId
        If ThisReplay.Arena.Gamers(authorId).Vehicles.Count = 1 Then
            Dim vehicleKey = ThisReplay.Arena.Gamers(authorId).GetVehiclesFirstKey
            If ThisReplay.Arena.Gamers(authorId).Vehicles(vehicleKey).Tags.Count = 0 Then
                If ReplayObjects.Count > 4 AndAlso ReplayObjects(1).Словари.ContainsKey("personal") Then
                    If ReplayObjects(1).Словари("personal").Кортежи.Count > 0 Then
                        ThisReplay.Arena.Gamers(authorId).Vehicles(vehicleKey).Tags = ReplayObjects(1).Словари("personal").Кортежи
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A partial replay only gets names and clans. For a full replay, the UI, unique-search and
    ''' manager read modes compute results for every player and mark allies. Any other read mode
    ''' computes results for the author only.
    ''' </summary>
    Public Sub Enrich_GamersResult()

        If ThisReplay.FileOnHdd.IsNotFullReplay Then
            For Each BattleId In ThisReplay.Arena.Gamers.Keys
                ThisReplay.Arena.Gamers(BattleId).ЗаписатьИмяКлан()
            Next

        Else
            Dim FullReplay As Boolean = True
            Select Case ThisReplay.FileOnHdd.ReadMode

                Case GlobalPref.ReadModes.ForUI
                    FullReplay = False
                Case GlobalPref.ReadModes.ForUnicSearch
                    FullReplay = False
                Case GlobalPref.ReadModes.ForManager
                    FullReplay = False
            End Select

            If FullReplay Then
                ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).ЗаписатьРезультатыБоя()
            Else

                ' Front-line ranks come from avatars/ext/playerRank/rank in ReplayObjects(1). When
                ' that path is missing, the player's own "playerRank" tag is used. Each avatar key
                ' is mapped to a battle id through Matrix.
                If ThisReplay.Arena.RollPrefs.РежимИгры = Mod_ОбщиеСтруктуры.СписокРежимов.ЛинияФронта Then
                    For Each wgId In ReplayObjects(1).Словари("avatars").Словари.Keys
                        If ReplayObjects(1).Словари("avatars").Словари(wgId).Словари.ContainsKey("ext") AndAlso
                           ReplayObjects(1).Словари("avatars").Словари(wgId).Словари("ext").Словари.ContainsKey("playerRank") AndAlso
                           ReplayObjects(1).Словари("avatars").Словари(wgId).Словари("ext").Словари("playerRank").Кортежи.ContainsKey("rank") Then

                            Dim BattleId = ThisReplay.Matrix.WgId_BattleId(wgId)
                            Dim rank = ReplayObjects(1).Словари("avatars").Словари(wgId).Словари("ext").Словари("playerRank").Кортежи("rank")
                            ThisReplay.Arena.Gamers(BattleId).ЗваниеЛинияФронта_playerRank = rank

                        Else
                            Dim BattleId = ThisReplay.Matrix.WgId_BattleId(wgId)
                            If ThisReplay.Arena.Gamers(BattleId).Tags.ContainsKey("playerRank") Then
                                ThisReplay.Arena.Gamers(BattleId).ЗваниеЛинияФронта_playerRank = ThisReplay.Arena.Gamers(BattleId).Tags("playerRank")
                            End If
                        End If
                    Next
                End If

                For Each BattleId In ThisReplay.Arena.Gamers.Keys

                    ThisReplay.Arena.Gamers(BattleId).ЗаписатьРезультатыБоя()

                    ' Allies are players on the author's team, the author included; nothing resets
                    ' the flag for others.
                    If ThisReplay.Arena.Gamers(BattleId).Team = ThisReplay.Author.Team Then
                        ThisReplay.Arena.Gamers(BattleId).ЭтоСоюзник = True
                    End If

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' For clients whose LongDigits is below the threshold, copies summary tags into the author's
    ''' result. It then rebuilds the spotted, killed and damaged lists from the simple enumerations
    ''' in ReplayObjects(4), which requires more than four raw objects.
    ''' </summary>
    Public Sub Enrich_ResultForOldClients()
        Dim CompDescr As New Cls_CompDescr

        Dim cv = ThisReplay.ClientVersion.LongDigits
        If cv < 8110_00000_00000 Then
            Dim AuthorId = ThisReplay.Author.BattleId

            If ThisReplay.CommonTags.ContainsKey("damageDealt") Then ThisReplay.Arena.Gamers(AuthorId).Result.НанесеноУрона = Convert.ToInt32(ThisReplay.CommonTags("damageDealt"))
            If ThisReplay.CommonTags.ContainsKey("capturePoints") Then ThisReplay.Arena.Gamers(AuthorId).Result.ПолученоОчковЗахватаБазы = Convert.ToInt32(ThisReplay.CommonTags("capturePoints"))
            If ThisReplay.CommonTags.ContainsKey("damageReceived") Then ThisReplay.Arena.Gamers(AuthorId).Result.ПолученоУрона = Convert.ToInt32(ThisReplay.CommonTags("damageReceived"))
            If ThisReplay.CommonTags.ContainsKey("droppedCapturePoints") Then ThisReplay.Arena.Gamers(AuthorId).Result.СбитоОчковЗахватаБазы = Convert.ToInt32(ThisReplay.CommonTags("droppedCapturePoints"))
            If ThisReplay.CommonTags.ContainsKey("hits") Then ThisReplay.Arena.Gamers(AuthorId).Result.ПрямыхПопаданийВПротивника = Convert.ToInt32(ThisReplay.CommonTags("hits"))
            If ThisReplay.CommonTags.ContainsKey("shotsReceived") Then ThisReplay.Arena.Gamers(AuthorId).Result.ПолученоПрямыхПопаданий = Convert.ToInt32(ThisReplay.CommonTags("shotsReceived"))
            If ThisReplay.CommonTags.ContainsKey("shots") Then ThisReplay.Arena.Gamers(AuthorId).Result.Выстрелов = Convert.ToInt32(ThisReplay.CommonTags("shots"))

            If ReplayObjects.Count > 4 Then

                If ReplayObjects(4).ПеречисленияПростые.ContainsKey("spotted") Then
                    ' This flag tells the UI to draw combat efficiency from these lists, and it is
                    ' set whenever any one of the three lists is present.
                    ThisReplay.UI_Prefs.РисоватьБоевуюЭффективностьПоСпискам = True
                    For Each i In ReplayObjects(4).ПеречисленияПростые("spotted").Keys
                        Dim Имя = ReplayObjects(4).ПеречисленияПростые("spotted")(i)
                        ' Empty names are skipped, so the counts set after each loop reflect only
                        ' non-empty entries.
                        If Имя.Count > 0 Then
                            ThisReplay.Arena.Gamers(AuthorId).Result.СписокЗасвеченных.Add(Имя)
                        End If
                    Next
                    ThisReplay.Arena.Gamers(AuthorId).Result.Засвечено = ThisReplay.Arena.Gamers(AuthorId).Result.СписокЗасвеченных.Count
                End If
                If ReplayObjects(4).ПеречисленияПростые.ContainsKey("killed") Then
                    ThisReplay.UI_Prefs.РисоватьБоевуюЭффективностьПоСпискам = True
                    For Each i In ReplayObjects(4).ПеречисленияПростые("killed").Keys
                        Dim Имя = ReplayObjects(4).ПеречисленияПростые("killed")(i)
                        If Имя.Count > 0 Then
                            ThisReplay.Arena.Gamers(AuthorId).Result.СписокУбитых.Add(Имя)
                        End If
                    Next
                    ' Kills are overwritten with the list size, replacing any value set earlier.
                    ThisReplay.Arena.Gamers(AuthorId).Result.Фрагов = ThisReplay.Arena.Gamers(AuthorId).Result.СписокУбитых.Count
                End If
                If ReplayObjects(4).ПеречисленияПростые.ContainsKey("damaged") Then
                    ThisReplay.UI_Prefs.РисоватьБоевуюЭффективностьПоСпискам = True
                    For Each i In ReplayObjects(4).ПеречисленияПростые("damaged").Keys
                        Dim Имя = ReplayObjects(4).ПеречисленияПростые("damaged")(i)
                        If Имя.Count > 0 Then
                            ThisReplay.Arena.Gamers(AuthorId).Result.СписокПолучившихУрон.Add(Имя)
                        End If
                    Next
                    ThisReplay.Arena.Gamers(AuthorId).Result.ПротивниковПолучившихУрон = ThisReplay.Arena.Gamers(AuthorId).Result.СписокПолучившихУрон.Count
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a BadgePreferences entry for every badge tag of every player. An empty value still
    ''' adds an entry, left with its defaults and not marked installed. A non-empty value stores the
    ''' code plus icon, big picture and description looked up for the client's icon version.
    ''' </summary>
    Public Sub Enrich_Badges()
        Dim WD As New Cls_GetWotData

        For Each battleId In ThisReplay.Arena.Gamers.Keys
            For Each tagName In ThisReplay.Arena.Gamers(battleId).Badge.Tags.Keys
                Dim BadgeValue = ThisReplay.Arena.Gamers(battleId).Badge.Tags(tagName)
                Dim Нашивка As New BadgePreferences
                If BadgeValue.Count > 0 Then
                    Нашивка.Installed = True
                    Нашивка.Код = BadgeValue
                    Нашивка.Иконка = WD.ПолучитьИмяФайла_Нашивка(BadgeValue, ThisReplay.ClientVersion.ForTankIcon)
                    Нашивка.БольшаяКартинка = WD.ПолучитьИмяФайла_НашивкаБольшая(BadgeValue, ThisReplay.ClientVersion.ForTankIcon)
                    Нашивка.СтрокаОписания = WD.ПолучитьСтрокуОписанийНашивки(BadgeValue, ThisReplay.ClientVersion.ForTankIcon)
                End If
                ThisReplay.Arena.Gamers(battleId).Badge.Prefs.Add(tagName, Нашивка)
            Next
        Next
    End Sub

#End Region

End Module
