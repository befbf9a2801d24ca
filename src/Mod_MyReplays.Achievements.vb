' Fills the current replay (ThisReplay) with battle awards, opponent details, and team and event
' names taken from already-parsed replay data. Enrich_Achievments turns each player's raw
' achievement tags into Cls_WR_AchievementInfo records using version-specific lookup tables. It
' then adds hand-built entries for gun marks and mastery, and exposes the author's set as
' RollResult.АчивкиНаЛенте. Enrich_AchievmentsOnRibbon only sorts the keys of that dictionary into
' left and right display lists, so it is meaningful only after Enrich_Achievments.
' Enrich_Opponents attaches per-opponent tag dictionaries from ReplayObjects(1) to the author's
' vehicles and totals crits, and Enrich_TeamOpponentNames scans ThisReplay.BinaryPart.ZeroPacket
' into a flat tag list that it then searches for names.
Partial Module Mod_MyReplays

   Public Sub Enrich_Achievments()
      ' This one client version selects both the award code and the column of the description
      ' matrix below. A version missing from the tables falls back to column 0.
      Dim AchievCodeVersion As String = ThisReplay.ClientVersion.ForTankIcon

      Dim AchievCode As Object
      Dim AchievText As Object
      ' Both table objects are typed as Object and read by field name through ПолеТаблицы. The EU
      ' and default classes therefore only need to share the field names used here:
      ' "указательКодов", "матрицаУказателей", "указательВерсийКлиента" and "массивОписаний".
      If ThisReplay.UseEuropeDictionaries Then
         AchievCode = New Cls_EU_Texts_Achievment_keys
         AchievText = New Cls_EU_Texts_Achievment_strings
      Else
         AchievCode = New Cls_Texts_Achievment_keys
         AchievText = New Cls_Texts_Achievment_strings
      End If
      Dim GetWotData As New Cls_GetWotData

      For Each Gamer In ThisReplay.Arena.Gamers.Keys
         For Each Achievment In ThisReplay.Arena.Gamers(Gamer).AchievmentTags.Keys
            ' Tags "295" and "79" skip the tables. Their values are written into
            ' ThisReplay.Author.Result and produce no entry in the gamer's Achievments.
            If Achievment = "295" Then
                  ThisReplay.Author.Result.ПолученаОтметка = ThisReplay.Arena.Gamers(Gamer).AchievmentTags(Achievment)
            ElseIf Achievment = "79" Then
               ThisReplay.Author.Result.ПолученаСтепень = ThisReplay.Arena.Gamers(Gamer).AchievmentTags(Achievment)
               ' Seeing tag "79" marks the rank as first-time, which also makes the CommonTags
               ' fallback after the loop do nothing.
               ThisReplay.Author.Result.ПолученаСтепеньВпервые = True
            Else
               Dim КодНаграды As String = GetWotData.ПолучитьКодНаграды(Achievment, AchievCodeVersion)
               ' An empty code means the tag has no award for this version, and the tag is
               ' skipped.
               If КодНаграды.Count = 0 Then Continue For
               Dim КодКартинки As String = КодНаграды
               Dim КодТекста As String = КодНаграды
               ' A leading "&" marks a ranked award. The text lookup uses the code without "&",
               ' for example "&X" gives text code "X", and later the picture code gets the rank
               ' value appended.
               If КодНаграды(0) = "&" Then
                  КодТекста = Mid(КодНаграды, 2)
               End If
               ' The lookup tries the exact code first, then the code with "Medal" appended. When
               ' only the suffixed form exists, both the picture and text codes take the suffix,
               ' so file names and the Achievments key match the table entry.
               Dim AchievNumber As Integer = Array.IndexOf(ПолеТаблицы(AchievCode, "указательКодов"), КодТекста)
               If AchievNumber = -1 Then
                  AchievNumber = Array.IndexOf(ПолеТаблицы(AchievCode, "указательКодов"), КодТекста & "Medal")
                  If AchievNumber > -1 Then
                     КодКартинки &= "Medal"
                     КодТекста &= "Medal"
                  End If
               End If
               If AchievNumber = -1 Then Continue For
               ' Row AchievNumber of the matrix is a "|"-separated list of description indexes,
               ' one per client-version column. For example, row "5|5|9" with the version found at
               ' column 2 gives index 9 into массивОписаний. The string is converted implicitly to
               ' the Integer ИндексОписания.
               Dim ИндексыОписаний As String() = Split(ПолеТаблицы(AchievCode, "матрицаУказателей")(AchievNumber), "|")
               Dim СтолбецВерсии As Integer = Array.IndexOf(ПолеТаблицы(AchievCode, "указательВерсийКлиента"), AchievCodeVersion)
               If СтолбецВерсии = -1 Then СтолбецВерсии = 0
               Dim ИндексОписания As Integer = ИндексыОписаний(СтолбецВерсии)
               Dim ОписанияПоПорядку As String() = Split(ПолеТаблицы(AchievText, "массивОписаний")(ИндексОписания), "|")
               Dim achiev As New Cls_WR_AchievementInfo
               ' Only descriptions with exactly 10 "|"-separated fields produce a record; any
               ' other count drops the tag without notice. The fields are always read in this
               ' fixed order.
               If ОписанияПоПорядку.Count = 10 Then
                  achiev.NameRussian = ОписанияПоПорядку(0)
                  achiev.DescRussian = ОписанияПоПорядку(1)
                  achiev.ConditionRussian = ОписанияПоПорядку(2)
                  achiev.Approach = ОписанияПоПорядку(3)
                  achiev.RightPlace = ОписанияПоПорядку(4)
                  achiev.WithRibbon = ОписанияПоПорядку(5)
                  achiev.Mode = ОписанияПоПорядку(6)
                  achiev.Section = ОписанияПоПорядку(7)
                  achiev.Type = ОписанияПоПорядку(8)
                  achiev.Weight = ОписанияПоПорядку(9)
                  achiev.TagValue = Achievment
                  achiev.TagExtension = ThisReplay.Arena.Gamers(Gamer).AchievmentTags(Achievment)
                  ' TagOriginal rebuilds the raw pair: tag "12" with value "3" gives "[12, 3]".
                  achiev.TagOriginal = "[" & Achievment & ", " & achiev.TagExtension & "]"
                  ' For ranked awards the tag value is the rank. Code "&X" with value "2" gives
                  ' picture code "X2", and "%(rank)s" in the name becomes "II степени". Values
                  ' outside 1–4 insert an empty numeral.
                  If КодНаграды(0) = "&" Then
                        КодКартинки = КодТекста & achiev.TagExtension
                        Dim СтепеньРимская As String = ""
                        Select Case achiev.TagExtension
                           Case "1"
                              СтепеньРимская = "I"
                           Case "2"
                              СтепеньРимская = "II"
                           Case "3"
                              СтепеньРимская = "III"
                           Case "4"
                              СтепеньРимская = "IV"
                        End Select
                        achiev.NameRussian = Replace(achiev.NameRussian, "%(rank)s", СтепеньРимская & " степени")
                     End If

                  ' The ribbon picture resolves against the icon version, while the big picture
                  ' uses ClientVersion.ForAchievementBig, so the two can come from different
                  ' versions.
                  achiev.PictNorm = GetWotData.ПолучитьИмяФайла_НаградаНаЛенту(КодКартинки, AchievCodeVersion)
                  achiev.PictBig = GetWotData.ПолучитьИмяФайла_НаградаБольшая(КодКартинки, ThisReplay.ClientVersion.ForAchievementBig)
                  achiev.CodeHard = КодНаграды
                  achiev.CodePict = КодКартинки
                  achiev.CodeText = КодТекста
                  ' Achievments is keyed by picture code. When two tags resolve to the same
                  ' picture, the first one kept wins and the later ones are dropped.
                  If ThisReplay.Arena.Gamers(Gamer).Achievments.ContainsKey(achiev.CodePict) = False Then
                     ThisReplay.Arena.Gamers(Gamer).Achievments.Add(achiev.CodePict, achiev)
                  End If
               End If
            End If
         Next
      Next
      ' Fallback when no tag "79" was seen. The rank comes from CommonTags "markOfMastery", and it
      ' counts as first-time only when "prevMarkOfMastery" exists and is numerically lower. For
      ' example, previous "2" with current "3" sets the flag, while previous "3" with current "3"
      ' does not; a missing previous value (default "-1") leaves the flag False.
      If ThisReplay.Author.Result.ПолученаСтепеньВпервые = False Then
         If ThisReplay.CommonTags.ContainsKey("markOfMastery") Then
            Dim ПолученаСтепень As String = If(ThisReplay.CommonTags.ContainsKey("markOfMastery"), ThisReplay.CommonTags("markOfMastery"), "")
            Dim ДоЭтогоСтепень As String = If(ThisReplay.CommonTags.ContainsKey("prevMarkOfMastery"), ThisReplay.CommonTags("prevMarkOfMastery"), "-1")
            ThisReplay.Author.Result.ПолученаСтепень = ПолученаСтепень
            If ДоЭтогоСтепень <> "-1" Then
               If Convert.ToInt32(ДоЭтогоСтепень) < Convert.ToInt32(ПолученаСтепень) Then
                  ThisReplay.Author.Result.ПолученаСтепеньВпервые = True
               End If
            End If
         End If
      End If

      ' The author's gamer entry is looked up by Author.BattleId. Entries added below go into this
      ' display set under the fixed keys "marksOnGun" and "markOfMastery".
      ThisReplay.RollResult.АчивкиНаЛенте = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Achievments

      ' The gun-marks entry is built by hand from tag "295"'s value. Its description has two parts
      ' joined by "|". A positive value other than 1–3 still adds an entry, but with empty name
      ' and description.
      If ThisReplay.Author.Result.ПолученаОтметка > 0 Then
         Dim achiev As New Cls_WR_AchievementInfo
         Dim Нация As String = ThisReplay.Author.НацияДляОтметок
         Select Case ThisReplay.Author.Result.ПолученаОтметка
            Case 1
               achiev.NameRussian = "1 отличительная отметка"
               achiev.DescRussian = "• Результативность игрока определяется по последним " &
                     "100 боям, с каждым новым боем показатель уточняется.\n" &
                     "• Заработанные отметки не " &
                     "исчезают даже при снижении результативности.\n" &
                     "• Отметки можно получить только на технике V–X" &
                     " уровней.\n" &
                     "• Отображение отметок на своей технике можно " &
                     "отключить в настройках игры.\n" &
                     "• Выдаётся только в Случайных боях.|" &
                     "Для получения двух отличительных отметок на орудие, " &
                     "средний показатель нанесённого игроком урона и урона, " &
                     "нанесённого с его помощью, должен превышать " &
                     "аналогичные результаты 85% игроков, достигнутые ими " &
                     "на данной машине за предыдущие 14 дней."
            Case 2
               achiev.NameRussian = "2 отличительные отметки"
               achiev.DescRussian = "• Результативность игрока определяется по последним " &
                     "100 боям, с каждым новым боем показатель уточняется.\n" &
                     "• Заработанные отметки не " &
                     "исчезают даже при снижении результативности.\n" &
                     "• Отметки можно получить только на технике V–X" &
                     " уровней.\n" &
                     "• Отображение отметок на своей технике можно " &
                     "отключить в настройках игры.\n" &
                     "• Выдаётся только в Случайных боях.|" &
                     "Для получения трёх отличительных отметок на орудие, " &
                     "средний показатель нанесённого игроком урона и урона, " &
                     "нанесённого с его помощью, должен превышать " &
                     "аналогичные результаты 95% игроков, достигнутые ими " &
                     "на данной машине за предыдущие 14 дней."

            Case 3
               achiev.NameRussian = "3 отличительные отметки"
               achiev.DescRussian = "• Результативность игрока определяется по последним " &
                     "100 боям, с каждым новым боем показатель уточняется.\n" &
                     "• Заработанные отметки не " &
                     "исчезают даже при снижении результативности.\n" &
                     "• Отметки можно получить только на технике V–X" &
                     " уровней.\n" &
                     "• Отображение отметок на своей технике можно " &
                     "отключить в настройках игры.\n" &
                     "• Выдаётся только в Случайных боях.|" &
                     "Заработано максимальное количество отличительных " &
                     "отметок."

         End Select
         ' The picture names combine the mark count and Author.НацияДляОтметок. For example, 2
         ' with nation "N" gives "achiev_marksOnGun2_N.png" and "achiev_marksOnGun2_N_big.png".
         achiev.CodePict = "achiev_marksOnGun" & ThisReplay.Author.Result.ПолученаОтметка & "_" & Нация
         achiev.PictNorm = achiev.CodePict & ".png"
         achiev.PictBig = achiev.CodePict & "_big.png"
         ThisReplay.RollResult.АчивкиНаЛенте.Add("marksOnGun", achiev)
      End If
      ' Values 1–4 map to the four fixed mastery names, from the lowest level text at 1 to the top
      ' one at 4. Any other positive value keeps empty texts.
      If ThisReplay.Author.Result.ПолученаСтепень > 0 Then
         Dim achiev As New Cls_WR_AchievementInfo
         Select Case ThisReplay.Author.Result.ПолученаСтепень
            Case 1
               achiev.NameRussian = "Знак классности «3 степень»"
                  achiev.DescRussian = "Присваивается игроку за мастерство владения\n" &
                        "боевой машиной. Для присвоения необходимо\n" &
                        "заработать больше опыта за бой, чем средний\n" &
                        "максимальный опыт за предыдущие 7 дней\n" &
                        "у 50% игроков на данной машине."
              Case 2
                  achiev.NameRussian = "Знак классности «2 степень»"
                  achiev.DescRussian = "Присваивается игроку за мастерство владения\n" &
                        "боевой машиной. Для присвоения необходимо\n" &
                        "заработать больше опыта за бой, чем средний\n" &
                        "максимальный опыт за предыдущие 7 дней\n" &
                        "у 80% игроков на данной машине."
              Case 3
                  achiev.NameRussian = "Знак классности «1 степень»"
                  achiev.DescRussian = "Присваивается игроку за мастерство владения\n" &
                        "боевой машиной. Для присвоения необходимо\n" &
                        "заработать больше опыта за бой, чем средний\n" &
                        "максимальный опыт за предыдущие 7 дней\n" &
                        "у 95% игроков на данной машине."

            Case 4
               achiev.NameRussian = "Знак классности «Мастер»"
                  achiev.DescRussian = "Присваивается игроку за мастерство владения\n" &
                        "боевой машиной. Для присвоения необходимо\n" &
                        "заработать больше опыта за бой, чем средний\n" &
                        "максимальный опыт за предыдущие 7 дней\n" &
                        "у 99% игроков на данной машине."
         End Select
         ' The picture code is "markofmastery" plus the value. For a first-time rank, the plain
         ' file name is saved in ЕщеПост first, then the code gets "record" and the name gets "
         ' (рекорд!)". ПОст and ЕщеПОст are the same variables as Пост and ЕщеПост, because VB
         ' names ignore case.
         Dim Пост As String = "markofmastery" & ThisReplay.Author.Result.ПолученаСтепень
         Dim ЕщеПост As String = ""
         If ThisReplay.Author.Result.ПолученаСтепеньВпервые Then
            ЕщеПост = GetWotData.ПолучитьИмяФайла_НаградаНаЛенту(ПОст, AchievCodeVersion)
            ПОст &= "record"
            achiev.NameRussian &= " (рекорд!)"
         End If

         achiev.CodePict = ПОст
         achiev.CodeText = "markOfMastery"
         achiev.PictNorm = GetWotData.ПолучитьИмяФайла_НаградаНаЛенту(achiev.CodePict, AchievCodeVersion)
         ' If no "record" picture exists, the lookup returns "achievment_noImage.png" and the
         ' saved plain picture is used instead. For example, "markofmastery3record" falls back to
         ' the file for "markofmastery3".
         If ThisReplay.Author.Result.ПолученаСтепеньВпервые Then
            If achiev.PictNorm = "achievment_noImage.png" Then
               achiev.PictNorm = ЕщеПОст
            End If
         End If
         ' Every mastery level uses the same big picture.
         achiev.PictBig = "achiev_markOfMastery_big.png"
         ThisReplay.RollResult.АчивкиНаЛенте.Add("markOfMastery", achiev)
      End If
   End Sub

   ''' <summary>
   ''' Sorts the display set into left and right lists. The two hand-built keys are held back and
   ''' appended to the left list after all others, gun marks before mastery. Other entries go left
   ''' when RightPlace is False. Right-side entries are ordered with-ribbon first, then without,
   ''' each group in dictionary enumeration order. AddRange appends to whatever the lists already
   ''' hold, and МедалейСЛентой receives the size of the with-ribbon group.
   ''' </summary>
   Public Sub Enrich_AchievmentsOnRibbon()
      Dim ЕстьСтепень As Boolean = False
      Dim ЕстьОтметка As Boolean = False
      Dim СЛентой As New List(Of String)
      Dim БезЛенты As New List(Of String)
      Dim Слева As New List(Of String)
      For Each Achiev In ThisReplay.RollResult.АчивкиНаЛенте.Keys
         Select Case Achiev
            Case "markOfMastery"
               ЕстьСтепень = True
            Case "marksOnGun"
               ЕстьОтметка = True
            Case Else
               Select Case ThisReplay.RollResult.АчивкиНаЛенте(Achiev).RightPlace
                  Case False
                     Слева.Add(Achiev)
                  Case True
                     Select Case ThisReplay.RollResult.АчивкиНаЛенте(Achiev).WithRibbon
                        Case False
                           БезЛенты.Add(Achiev)
                        Case True
                           СЛентой.Add(Achiev)
                     End Select
               End Select
         End Select
      Next
      If ЕстьОтметка Then Слева.Add("marksOnGun")
      If ЕстьСтепень Then Слева.Add("markOfMastery")
      ThisReplay.RollResult.АчивкиСлева.AddRange(Слева)
      ThisReplay.RollResult.АчивкиСправа.AddRange(СЛентой)
      ThisReplay.RollResult.АчивкиСправа.AddRange(БезЛенты)
      ThisReplay.RollResult.МедалейСЛентой = СЛентой.Count
   End Sub

   ''' <summary>
   ''' Copies per-opponent detail tags from the "personal" dictionary of ReplayObjects(1) onto the
   ''' author's vehicles, then has each opponent parse its tags and totals crits. When "personal" is
   ''' absent, the method returns before any crit counting.
   ''' </summary>
   Public Sub Enrich_Opponents()
      If Not ReplayObjects(1).Словари.ContainsKey("personal") Then Exit Sub
      Dim АвторИд As String = ThisReplay.Author.BattleId
      ' In the layout with "details" directly under "personal", everything goes to vehicle index
      ' "0". Each detail key is used whole as the opponent id, with opponent index "0".
      If ReplayObjects(1).Словари("personal").Словари.ContainsKey("details") Then
         Dim ИндексМашины As String = "0"
         For Each Ключ In ReplayObjects(1).Словари("personal").Словари("details").Словари.Keys
            Dim ИдПротивника As String = Ключ
            Dim ИндексПротивника As String = "0"
            Dim Теги As Dictionary(Of String, String) = ReplayObjects(1).Словари("personal").Словари("details").Словари(Ключ).Кортежи
            ' A new opponent is created holding its first tag set; a repeated id adds another
            ' index to its existing TagsByIndex.
            Select Case ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents.ContainsKey(ИдПротивника)
               Case False
                  Dim Противник As New Cls_WR_Opponent
                  Противник.TagsByIndex.Add(ИндексПротивника, Теги)
                  ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents.Add(ИдПротивника, Противник)
               Case True
                  ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents(ИдПротивника).TagsByIndex.Add(ИндексПротивника, Теги)
            End Select
         Next
      Else
         ' In the other layout, each child of "personal" is one vehicle, and children without
         ' "details" are skipped.
         For Each ИдМашины In ReplayObjects(1).Словари("personal").Словари.Keys
            If ReplayObjects(1).Словари("personal").Словари(ИдМашины).Словари.ContainsKey("details") Then
               Dim ИндексМашины As String = "0"
               ' The vehicle index comes from the child's own "index" tuple if present. Otherwise,
               ' only when the battle has vehicle changes, it is the author's vehicle whose
               ' "typeCompDescr" tag equals the child key. Failing both, it stays "0".
               If ReplayObjects(1).Словари("personal").Словари(ИдМашины).Кортежи.ContainsKey("index") Then
                  ИндексМашины = ReplayObjects(1).Словари("personal").Словари(ИдМашины).Кортежи("index")
               Else
                  If ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин Then
                     For Each Индекс In ThisReplay.Arena.Gamers(АвторИд).Vehicles.Keys
                        If ThisReplay.Arena.Gamers(АвторИд).Vehicles(Индекс).Tags.ContainsKey("typeCompDescr") AndAlso ThisReplay.Arena.Gamers(АвторИд).Vehicles(Индекс).Tags("typeCompDescr") = ИдМашины Then
                           ИндексМашины = Индекс
                           Exit For
                        End If
                     Next
                  End If
               End If
               For Each Ключ In ReplayObjects(1).Словари("personal").Словари(ИдМашины).Словари("details").Словари.Keys
                  ' Detail keys here are tuple text such as "(12345, 1)". The parentheses are
                  ' stripped and the rest is split on ", ", giving opponent id "12345" and index
                  ' "1". The key must use the comma-and-space form for Части(1) to exist.
                  Dim Пара As String = Replace(Ключ, "(", "")
                  Пара = Replace(Пара, ")", "")
                  Dim Части As String() = Split(Пара, ", ")
                  Dim ИдПротивника As String = Части(0)
                  Dim ИндексПротивника As String = Части(1)
                  Dim Теги As Dictionary(Of String, String) = ReplayObjects(1).Словари("personal").Словари(ИдМашины).Словари("details").Словари(Ключ).Кортежи
                  Select Case ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents.ContainsKey(ИдПротивника)
                     Case False
                        Dim Противник As New Cls_WR_Opponent
                        Противник.TagsByIndex.Add(ИндексПротивника, Теги)
                        ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents.Add(ИдПротивника, Противник)
                     Case True
                        ThisReplay.Arena.Gamers(АвторИд).Vehicles(ИндексМашины).Opponents(ИдПротивника).TagsByIndex.Add(ИндексПротивника, Теги)
                  End Select
               Next
            End If
         Next
      End If
      ' Only after every detail is attached does each opponent run РазобратьРезультаты and each
      ' vehicle count its crits. The per-gamer total is read last into Result.КритыКоличество.
      For Each Машина In ThisReplay.Arena.Gamers(АвторИд).Vehicles.Keys
         For Each Противник In ThisReplay.Arena.Gamers(АвторИд).Vehicles(Машина).Opponents.Keys
            ThisReplay.Arena.Gamers(АвторИд).Vehicles(Машина).Opponents(Противник).РазобратьРезультаты()
         Next
         ThisReplay.Arena.Gamers(АвторИд).Vehicles(Машина).ПосчитатьКоличествоКритов()
      Next
      ThisReplay.Arena.Gamers(АвторИд).Result.КритыКоличество = ThisReplay.Arena.Gamers(АвторИд).Получить_КоличествоКритов()
   End Sub

   ''' <summary>
   ''' Flattens the byte array ZeroPacket into ZeroPacketTags, a list of strings, by recognising
   ''' marker bytes. It then reads team names after the "opponents" tag and an event name after a
   ''' language tag. An empty packet exits with no changes.
   ''' </summary>
   Public Sub Enrich_TeamOpponentNames()
      If ThisReplay.BinaryPart.ZeroPacket.Count = 0 Then Exit Sub
      Dim Пакет As Byte() = ThisReplay.BinaryPart.ZeroPacket
      ' The position is incremented before each read, so scanning starts at index 18. Bytes that
      ' match no marker are stepped over one at a time.
      Dim Позиция As Integer = 17
      Dim ПоследнийИндекс As Integer = Пакет.Count - 1
      Dim ДлинаПакета As Integer = Пакет.Count
      Dim КонецПакета As Boolean = False
      Do Until КонецПакета
         Позиция += 1
         If Позиция > ПоследнийИндекс Then
            КонецПакета = True
         Else
            Select Case Пакет(Позиция)
               ' Byte 85: the next byte is a length, and that many following bytes are decoded as
               ' UTF-8. For example, a marker at 30 with length 4 takes bytes 32–35, and the
               ' position moves to 35 so the next read is 36. If the string would reach the packet
               ' end, nothing is added and scanning resumes at the next byte.
               Case "85"
                  Dim НачалоСтроки As Integer = Позиция + 2
                  If ДлинаПакета < Позиция + 2 Then Continue Do
                  Dim ДлинаСтроки As Integer = Пакет(Позиция + 1)
                  Dim Буфер(ДлинаСтроки - 1) As Byte
                  If Позиция + 2 + ДлинаСтроки < Пакет.Count Then
                     Array.Copy(Пакет, Позиция + 2, Буфер, 0, ДлинаСтроки)
                     Dim Строка As String = System.Text.Encoding.UTF8.GetString(Буфер)
                     Позиция += ДлинаСтроки + 1
                     ThisReplay.BinaryPart.ZeroPacketTags.Add(Строка)
                  End If
               ' Byte 73: characters form a number up to a byte-10 terminator, with the digit
               ' check starting two bytes after the marker. A marker at 20, characters "1" and "2"
               ' at 21–22, and 10 at 23 give tag "12" and position 23. A non-digit or a missing
               ' terminator adds nothing, and scanning resumes two bytes after the marker.
               Case "73"
                  Dim НачалоЧисла As Integer = Позиция
                  Позиция += 1
                  Dim КонецЧисла As Integer = Позиция + 1
                  Dim Число As String = ""
                  Dim ЧислоЗакончено As Boolean = False
                  Do Until ЧислоЗакончено
                     If ДлинаПакета > КонецЧисла Then
                        If Пакет(КонецЧисла) = "10" Then
                           ЧислоЗакончено = True
                        Else
                           If Not Char.IsDigit(CChar(ПолучитьИзЭтойСтроки_Char(КонецЧисла).ToString())) Then Exit Do
                           КонецЧисла += 1
                        End If
                     Else
                        Exit Do
                     End If
                  Loop
                  If Not ЧислоЗакончено Then Continue Do
                  For i As Integer = НачалоЧисла + 1 To КонецЧисла
                     If i < КонецЧисла Then
                        Число &= ПолучитьИзЭтойСтроки_Char(i).ToString()
                     End If
                  Next
                  ThisReplay.BinaryPart.ZeroPacketTags.Add(Число)
                  Позиция = КонецЧисла
               ' Byte 74: the four bytes after the marker are read as an Int32 starting at the
               ' byte after the marker, and the position lands on the last of them.
               Case "74"
                  Позиция += 1
                  ThisReplay.BinaryPart.ZeroPacketTags.Add(ИнтерпретироватьКак_Int32(Позиция))
                  Позиция += 3
               ' Byte 75: the single following byte is added as decimal text.
               Case "75"
                  Позиция += 1
                  ThisReplay.BinaryPart.ZeroPacketTags.Add(CStr(Пакет(Позиция)))
               ' Byte 77: the two following bytes are read as an Int16, and the position lands on
               ' the second.
               Case "77"
                  Позиция += 1
                  ThisReplay.BinaryPart.ZeroPacketTags.Add(ИнтерпретироватьКак_Int16(Позиция))
                  Позиция += 1
            End Select
         End If
      Loop
      ' Team names are searched only in tags after the first "opponents", stopping once two teams
      ' are named. A one-character tag sets the pending team key, and a name completes the pair.
      If ThisReplay.BinaryPart.ZeroPacketTags.Contains("opponents") Then
         Dim ИндексПротивников As Integer = ThisReplay.BinaryPart.ZeroPacketTags.IndexOf("opponents")
         Dim Команда As String = ""
         Dim ИмяКоманды As String = ""
         Dim НайденоКоманд As Integer = 0
         Dim ИндексИвента As Integer
         ' On the global map, the name is the text between the first "[" and the first "]" of a
         ' tag. For example, "[ABC] Clan" has "[" at 0 and "]" at 4, so Mid from 2 with length 3
         ' gives "ABC". A name found before its team key stays pending.
         If ThisReplay.Arena.RollPrefs.РежимИгры = Mod_ОбщиеСтруктуры.СписокРежимов.ГлобальнаяКарта Then
            For i As Integer = ИндексПротивников + 1 To ThisReplay.BinaryPart.ZeroPacketTags.Count - 1
               If НайденоКоманд = 2 Then Exit For
               Dim Тег As String = ThisReplay.BinaryPart.ZeroPacketTags(i)
               If Тег.Count = 1 Then
                  Команда = Тег
               Else
                  If Тег.Contains("]") Then
                     Dim ОткрСкобка As Integer = Тег.IndexOf("[")
                     Dim ЗакрСкобка As Integer = Тег.IndexOf("]")
                     ИмяКоманды = Mid(Тег, ОткрСкобка + 2, ЗакрСкобка - ОткрСкобка - 1)
                  End If
               End If
               If ИмяКоманды <> "" AndAlso Команда <> "" Then
                  If Not ThisReplay.RollResult.TeamsResult.ContainsKey(Команда) Then ThisReplay.RollResult.TeamsResult.Add(Команда, New TeamResult)
                  ThisReplay.RollResult.TeamsResult(Команда).ИмяКоманды = ИмяКоманды
                  ThisReplay.RollResult.УКомандЕстьИмена = True
                  Команда = ""
                  ИмяКоманды = ""
                  НайденоКоманд += 1
               End If
            Next
         Else
            ' In other modes, the first tag after a team key that is not "name" is taken whole,
            ' with brackets removed, so "[ABC]" gives "ABC". Tags seen before any team key are
            ' ignored.
            For i As Integer = ИндексПротивников + 1 To ThisReplay.BinaryPart.ZeroPacketTags.Count - 1
               If НайденоКоманд = 2 Then Exit For
               Dim Тег As String = ThisReplay.BinaryPart.ZeroPacketTags(i)
               If Тег.Count = 1 Then
                  Команда = Тег
               Else
                  If Команда <> "" AndAlso Тег <> "name" Then ИмяКоманды = Тег
               End If
               If ИмяКоманды <> "" AndAlso Команда <> "" Then
                  If Not ThisReplay.RollResult.TeamsResult.ContainsKey(Команда) Then ThisReplay.RollResult.TeamsResult.Add(Команда, New TeamResult)
                  ИмяКоманды = Replace(ИмяКоманды, "[", "")
                  ИмяКоманды = Replace(ИмяКоманды, "]", "")
                  ThisReplay.RollResult.TeamsResult(Команда).ИмяКоманды = ИмяКоманды
                  ThisReplay.RollResult.УКомандЕстьИмена = True
                  Команда = ""
                  ИмяКоманды = ""
                  НайденоКоманд += 1
               End If
            Next
         End If
         ИндексИвента = 0
         ' A "ru" tag directly followed by "event_name" is preferred; otherwise the same check
         ' runs on "en". Index 0 stands for not found. The name is the tag two after the language
         ' tag; when the tag three after is "session_name", the tag four after is appended with "
         ' - " if the name is not empty.
         If ThisReplay.BinaryPart.ZeroPacketTags.Contains("ru") Then
            Dim ИндексЯзыка As Integer = ThisReplay.BinaryPart.ZeroPacketTags.IndexOf("ru")
            If ThisReplay.BinaryPart.ZeroPacketTags(ИндексЯзыка + 1) = "event_name" Then ИндексИвента = ИндексЯзыка
         End If
         If ИндексИвента = 0 AndAlso ThisReplay.BinaryPart.ZeroPacketTags.Contains("en") Then
            Dim ИндексЯзыка As Integer = ThisReplay.BinaryPart.ZeroPacketTags.IndexOf("en")
            If ThisReplay.BinaryPart.ZeroPacketTags(ИндексЯзыка + 1) = "event_name" Then ИндексИвента = ИндексЯзыка
         End If
         If ИндексИвента > 0 Then
            Dim ИмяИвента As String = ThisReplay.BinaryPart.ZeroPacketTags(ИндексИвента + 2)
            If ThisReplay.BinaryPart.ZeroPacketTags(ИндексИвента + 3) = "session_name" Then
               If ИмяИвента.Count > 0 Then ИмяИвента &= " - "
               ИмяИвента &= ThisReplay.BinaryPart.ZeroPacketTags(ИндексИвента + 4)
            End If
            If ИмяИвента.Count > 0 Then
               ThisReplay.RollResult.УИвентаЕстьИмя = True
               ThisReplay.RollResult.ИмяИвента = ИмяИвента
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' Turns the value that ИнтерпретироватьКак_Byte returns for index x into the character with
   ''' that code point. For example, 49 becomes "1", so Char.IsDigit can test it.
   ''' </summary>
   Public Function ПолучитьИзЭтойСтроки_Char(ByVal x As Integer) As Char
      Return ChrW(ИнтерпретироватьКак_Byte(x))
   End Function
End Module
