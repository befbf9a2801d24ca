' Turns the parsed replay in ThisReplay into display data and file-handling data: a fixed-width
' squad results table, UI visibility flags, player order within each team, ranked rank and
' chevron, and the target folder path and file name for resorting and renaming. Each routine reads
' ThisReplay and writes its result back into it, so callers read results from ThisReplay rather
' than from return values. The table and the ordering depend on module arrays that must be filled
' first: row titles with parallel tag-key codes, and two parallel character arrays for nick
' ordering. Key sorting runs only in developer mode, and binary-part decoding and a
' library-presence check round out the module.
Imports System.IO
Imports System.Globalization
Imports System.Reflection
Imports source.Mod_WG_Dictionary
Imports source.Mod_ОбщиеСтруктуры
Imports source.Mod_GlobalPref
Imports WOTBinLib.WG_Replay_Dissect
Imports WOTBinLib
Imports wgReplays.wgReplays

Partial Module Mod_MyReplays


    ''' <summary>
    '''     Общий шаблонный массив сортировки
    ''' </summary>
    Private ЗаголовкиСтрокНовойТаблицы() As String

    ''' <summary>
    '''     Общий шаблонный массив сортировки
    ''' </summary>
    Private КодыСтрокНовойТаблицы() As String

    ''' <summary>
    '''     Массив сортировки ников
    ''' </summary>
    Private прямойМассив() As String

    ''' <summary>
    '''    Массив сортировки ников
    ''' </summary>
    Private сортировочныйМассив() As String

    ''' <summary>
    '''     Общее наличие библиотек, необходимых для распаковки реплеев WoT
    ''' </summary>
    Private библиотекиНаМесте As Boolean

    ''' <summary>
    ''' Новый формат подробной таблицы результатов боя. Воторой уже пошёл для UI
    ''' </summary>
    Private Sub ПодробнаяТаблицаРезультатов_новый_UI()

        ' These widths are targets for НормализоватьСтроку. The first column pads label plus value
        ' to 45 characters, and later columns pad only the value to 12, so cells line up in a
        ' monospaced view.
        Const ДлинаПерваяКолонка = 45
        Const ДлинаСтобцовПоследующих = 12

        Dim ПодробнаяТаблица As String = ""

        ' The count is the author plus each squadmate. Only the first two squadmates get columns,
        ' so any larger count is drawn as a three-player table.
        Dim размерВзвода = ThisReplay.Author.Squaders.Count + 1

        Dim ВторичныйТекст As String
        Dim КолонкаТекст As String = ""

        Dim АвторРеплея = ThisReplay.Author.BattleId

        ' A nick is empty when that squadmate is absent. Each nick is used as a Gamers key only
        ' under the matching размерВзвода check, so an empty one is never looked up.
        Dim НикСовзвод1 = If(размерВзвода > 1, ThisReplay.Author.Squaders(0), "")
        Dim НикСовзвод2 = If(размерВзвода > 2, ThisReplay.Author.Squaders(1), "")


        Dim Колонка_Автор = "Автор реплея"
        Dim Колонка_Совзвод1 = "Совзводный 1"
        Dim Колонка_Совзвод2 = "Совзводный 2"
        Dim Колонка_Взводом = "ВЗВОДОМ"

        '"       Автор реплея       Совзводный 1     Совзводный 2         ВЗВОДОМ"


        ПодробнаяТаблица += КолонкаТекст & НормализоватьСтроку(Len(КолонкаТекст & Колонка_Автор), ДлинаПерваяКолонка) & Колонка_Автор

        ' "Автор реплея" is 12 characters, so the first header cell gets 33 dots. "Совзводный 1"
        ' fills its 12-wide column exactly, so it gets no dots, only four spaces. The squadmate
        ' and total columns appear only for a squad.
        If размерВзвода > 1 Then
            ВторичныйТекст = Колонка_Совзвод1
            ПодробнаяТаблица += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
        End If
        If размерВзвода > 2 Then
            ВторичныйТекст = Колонка_Совзвод2
            ПодробнаяТаблица += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
        End If
        ' After the ВЗВОДОМ column, the Replace that follows starts at position 1 with no count
        ' limit, so every dot in the header becomes a space. The header is padded with blanks,
        ' while data rows keep their dotted leaders.
        If размерВзвода > 1 Then
            ВторичныйТекст = Колонка_Взводом
            ПодробнаяТаблица += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
        End If
        ПодробнаяТаблица = Replace(ПодробнаяТаблица, ".", " ", 1)
        ПодробнаяТаблица += vbCrLf


        ' This row is built here but placed only before the second table row. It stays empty, so
        ' no row appears, when the author dealt no damage or the tag is missing or not positive.
        Dim СтрокаДобавленныхПроцентовОбъединенныхКоманд As String = ""

        '00. Доля от общего урона добавленная к обычному проценту, если в реплее один игрок
        '"Доля от всего урона противникам                      xx,x%               xx,x%             xx,x%                 xx,x%"


        КолонкаТекст = "Доля от всего урона противникам"
        Dim НанесеноЗаБой = ThisReplay.Arena.Gamers(АвторРеплея).Result.НанесеноУрона


        If НанесеноЗаБой > 0 And ThisReplay.CommonTags.ContainsKey("percentFromTotalTeamDamage") Then


            ' The tag is stored as text. Commas become dots so the value parses under the
            ' invariant culture whatever decimal separator the tag used.
            Dim ЧистыйПроцентОбщегоУрона = Convert.ToDouble(Replace(ThisReplay.CommonTags("percentFromTotalTeamDamage"), ",", "."), CultureInfo.InvariantCulture)

            If ЧистыйПроцентОбщегоУрона > 0 Then

                Dim ПроцентОбщегоУрона As Double = ЧистыйПроцентОбщегоУрона
                Dim ВторойПроцентОбщегоУрона As Double = 0
                Dim ТретийПроцентОбщегоУрона As Double = 0
                ' The team total is worked back from the author's share. For example, 1500 damage
                ' at 25% gives 1500 / 25 * 100 = 6000. A squadmate with 900 then gets 900 / 6000 *
                ' 100 = 15%.
                Dim ОбщийУронКоманды As Integer

                ОбщийУронКоманды = CInt(НанесеноЗаБой / ЧистыйПроцентОбщегоУрона * 100)

                If размерВзвода > 1 Then
                    Dim НанесеноВторым = ThisReplay.Arena.Gamers(НикСовзвод1).Result.НанесеноУрона
                    ВторойПроцентОбщегоУрона = НанесеноВторым / ОбщийУронКоманды * 100
                    ПроцентОбщегоУрона += ВторойПроцентОбщегоУрона
                End If
                If размерВзвода > 2 Then
                    Dim НанесеноТретьим = ThisReplay.Arena.Gamers(НикСовзвод2).Result.НанесеноУрона
                    ТретийПроцентОбщегоУрона = НанесеноТретьим / ОбщийУронКоманды * 100
                    ПроцентОбщегоУрона += ТретийПроцентОбщегоУрона
                End If

                ВторичныйТекст = Math.Round(ЧистыйПроцентОбщегоУрона, 1) & "%"
                СтрокаДобавленныхПроцентовОбъединенныхКоманд += КолонкаТекст & НормализоватьСтроку(Len(КолонкаТекст & ВторичныйТекст), ДлинаПерваяКолонка) & ВторичныйТекст

                If размерВзвода > 1 Then
                    ВторичныйТекст = Math.Round(ВторойПроцентОбщегоУрона, 1) & "%"
                    СтрокаДобавленныхПроцентовОбъединенныхКоманд += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
                End If
                If размерВзвода > 2 Then
                    ВторичныйТекст = Math.Round(ТретийПроцентОбщегоУрона, 1) & "%"
                    СтрокаДобавленныхПроцентовОбъединенныхКоманд += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
                End If
                ' The squad column is the author's share plus each squadmate's, for example 25 +
                ' 15 = 40%. Each value is rounded to one decimal only when it becomes text.
                If размерВзвода > 1 Then
                    ВторичныйТекст = Math.Round(ПроцентОбщегоУрона, 1) & "%"
                    СтрокаДобавленныхПроцентовОбъединенныхКоманд += НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & ВторичныйТекст
                End If

                СтрокаДобавленныхПроцентовОбъединенныхКоманд += vbCrLf
            End If

        End If

        ' Each pass writes one row. The title comes from ЗаголовкиСтрокНовойТаблицы and the values
        ' from the same index of КодыСтрокНовойТаблицы, so that array needs at least as many
        ' entries.
        For НомерВОбщемМассиве = 0 To ЗаголовкиСтрокНовойТаблицы.Length - 1

            Dim СтрокаИзМногихАвтор As String = ""
            Dim СтрокаИзМногихСовзвод1 As String = ""
            Dim СтрокаИзМногихСовзвод2 As String = ""
            Dim СтрокаИзМногихОбщие As String = ""


            ' Puts the damage-share row second, right after the first data row.
            If НомерВОбщемМассиве = 1 Then
                ПодробнаяТаблица &= СтрокаДобавленныхПроцентовОбъединенныхКоманд
            End If

            КолонкаТекст = ЗаголовкиСтрокНовойТаблицы(НомерВОбщемМассиве)
            Dim Автор As Double
            Dim Совзвод1 As Double
            Dim Совзвод2 As Double
            Dim Итог As Double


            ' A code can join several tag keys with "|". Each key becomes a sub-value, and the
            ' sub-values are joined with "/". For example, "a|b" with a=10 and b=7 for the author
            ' gives "10/7".
            Dim ячейкаУнесенная = Split(КодыСтрокНовойТаблицы(НомерВОбщемМассиве), "|")

            Dim СчётСложныхЯчеек = ячейкаУнесенная.Count - 1
            For НомерПодъячейки = 0 To СчётСложныхЯчеек
                Dim ФормулаЯчейки = ячейкаУнесенная(НомерПодъячейки)
                ' Only the player's first vehicle is read. A tag missing from it yields 0 instead
                ' of an error.
                Dim Ключ = ThisReplay.Arena.Gamers(АвторРеплея).GetVehiclesFirstKey
                If ThisReplay.Arena.Gamers(АвторРеплея).Vehicles(Ключ).Tags.ContainsKey(ФормулаЯчейки) Then
                    Автор = Convert.ToDouble(ThisReplay.Arena.Gamers(АвторРеплея).Vehicles(Ключ).Tags(ФормулаЯчейки))
                    ' Mileage is divided by 1000 and rounded to one decimal, so 2345 becomes 2.3.
                    ' When the number is joined into text, its decimal separator follows the
                    ' current culture.
                    If ФормулаЯчейки = "mileage" Then
                        Автор = Math.Round(Автор / 1000, 1)
                    End If
                Else
                    Автор = 0
                End If
                Итог = Автор

                СтрокаИзМногихАвтор &= Автор

                ' Итог restarts from the author's value for each sub-key and adds each squadmate's
                ' value. For example, author 10/7 and squadmate 5/4 give "15/11" in the total
                ' column.
                If размерВзвода > 1 Then
                    Ключ = ThisReplay.Arena.Gamers(НикСовзвод1).GetVehiclesFirstKey
                    If ThisReplay.Arena.Gamers(НикСовзвод1).Vehicles(Ключ).Tags.ContainsKey(ФормулаЯчейки) Then
                        Совзвод1 = Convert.ToDouble(ThisReplay.Arena.Gamers(НикСовзвод1).Vehicles(Ключ).Tags(ФормулаЯчейки))
                        If ФормулаЯчейки = "mileage" Then
                            Совзвод1 = Math.Round(Совзвод1 / 1000, 1)
                        End If
                    Else
                        Совзвод1 = 0
                    End If
                    Итог += Совзвод1
                    СтрокаИзМногихСовзвод1 &= Совзвод1
                End If

                If размерВзвода > 2 Then
                    Ключ = ThisReplay.Arena.Gamers(НикСовзвод2).GetVehiclesFirstKey
                    If ThisReplay.Arena.Gamers(НикСовзвод2).Vehicles(Ключ).Tags.ContainsKey(ФормулаЯчейки) Then
                        Совзвод2 = Convert.ToDouble(ThisReplay.Arena.Gamers(НикСовзвод2).Vehicles(Ключ).Tags(ФормулаЯчейки))
                        If ФормулаЯчейки = "mileage" Then
                            Совзвод2 = Math.Round(Совзвод2 / 1000, 1)
                        End If
                    Else
                        Совзвод2 = 0
                    End If
                    Итог += Совзвод2
                    СтрокаИзМногихСовзвод2 &= Совзвод2
                End If

                СтрокаИзМногихОбщие &= Итог.ToString


                ' The separator goes after every sub-value except the last, so a code with a
                ' single key produces a plain number.
                If НомерПодъячейки < ячейкаУнесенная.Count - 1 Then
                    СтрокаИзМногихАвтор &= "/"
                    СтрокаИзМногихСовзвод1 &= "/"
                    СтрокаИзМногихСовзвод2 &= "/"
                    СтрокаИзМногихОбщие &= "/"
                End If
            Next

            ПодробнаяТаблица &= КолонкаТекст & НормализоватьСтроку(Len(КолонкаТекст & СтрокаИзМногихАвтор), ДлинаПерваяКолонка) & СтрокаИзМногихАвтор
            ' Squadmate and total cells pad only their own text to 12 characters, which keeps
            ' every column after the first aligned.
            If размерВзвода > 1 Then
                ВторичныйТекст = СтрокаИзМногихСовзвод1
                ПодробнаяТаблица &= НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & СтрокаИзМногихСовзвод1
            End If

            If размерВзвода > 2 Then
                ВторичныйТекст = СтрокаИзМногихСовзвод2
                ПодробнаяТаблица &= НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & СтрокаИзМногихСовзвод2
            End If

            If размерВзвода > 1 Then
                ВторичныйТекст = СтрокаИзМногихОбщие
                ПодробнаяТаблица &= НормализоватьСтроку(Len(ВторичныйТекст), ДлинаСтобцовПоследующих) & СтрокаИзМногихОбщие
            End If

            ПодробнаяТаблица &= vbCrLf
        Next


        ' The finished text is stored rather than returned, so callers read it from RollResult.
        ThisReplay.RollResult.ПодробнаяТаблицаРезультатов_новыйUI = ПодробнаяТаблица
    End Sub


    ''' <summary>
    ''' Returns two spaces, then (ДлинаСтроки − ДлинаТекста) dots, then two spaces. If the text is
    ''' as long as the column or longer, the loop runs zero times and only four spaces remain, so
    ''' long values push later columns right instead of being cut. For example, "25.3%" in a 12-wide
    ''' column gets 7 dots.
    ''' </summary>
    Private Function НормализоватьСтроку(ДлинаТекста As Integer, ДлинаСтроки As Integer) As String
        Dim ДлинаТочек As Integer = ДлинаСтроки - ДлинаТекста
        НормализоватьСтроку = "  "
        For i = 1 To ДлинаТочек
            НормализоватьСтроку &= "."
        Next
        НормализоватьСтроку &= "  "
    End Function

    ''' <summary>
    ''' Only switches flags on, never off, and a battle with bots gets none of them.
    ''' </summary>
    Public Sub Enrich_UI_Prefs()
        If ThisReplay.Arena.RollPrefs.ВБоюЕстьБоты Then Exit Sub
        ' Counts the entries in the WgId_BattleId map. The count must exceed 1 for any flag to be
        ' set.
        Dim Здесь_самолёты = ThisReplay.Matrix.WgId_BattleId.Count

        If Здесь_самолёты > 1 Then
            ' When vehicles change during the battle, the minimap and chronicle stay off, but the
            ' details button is still shown.
            If Not ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин Then
                ThisReplay.UI_Prefs.ПоказатьМиникартуНаФормеДеталей = True
                ' The chronicle button also needs at most 30 gamers and a non-training battle.
                ' ДекодироватьБинарнуюЧасть builds chronicle routes only when this flag is set.
                If ThisReplay.Arena.Gamers.Count <= 30 Then
                    If ThisReplay.Arena.RollPrefs.РежимИгры <> СписокРежимов.ТренировочныйБой Then
                        ThisReplay.UI_Prefs.ПоказатьКнопкуХроники = True
                    End If
                End If
            End If
            ThisReplay.UI_Prefs.ПоказатьКнопкуДеталейБоя = True
        End If
    End Sub

    ''' <summary>
    '''     будем сортировать в порядке: ТипТанка-УровеньТанка-ТипВзвода
    ''' </summary>
    Public Sub Enrich_Sorting()

        ' Lists are grouped by team. Each entry is a sort key with the fields team|inverted
        ' level|type|vehicle|nick code|player key. A plain string sort therefore orders by level
        ' (highest first), then type, then vehicle name, then nick code.
        Dim ВзводСортировка As New Dictionary(Of String, List(Of String))


        'собираем команды игроков
        For Each Ключ1 As String In ThisReplay.Arena.Gamers.Keys
            Dim Команда = ThisReplay.Arena.Gamers(Ключ1).Team

            Dim vKey = ThisReplay.Arena.Gamers(Ключ1).GetVehiclesFirstKey()

            ' A player with no vehicles gets the placeholders level "1", type "UV" and vehicle
            ' "Unknown", so they sort after every higher level.
            Dim хуёвоНачало = True
            If ThisReplay.Arena.Gamers(Ключ1).Vehicles.Count > 0 Then хуёвоНачало = False

            Dim УровеньМашины = If(хуёвоНачало,
                    "1",
                    ThisReplay.Arena.Gamers(Ключ1).Vehicles(vKey).Prefs.УровеньМашины)

            ' An empty level counts as 10, which puts that player among the top tier.
            If УровеньМашины = "" Then УровеньМашины = "10"

            Dim ТипТехники = If(хуёвоНачало,
                    "UV",
                    ThisReplay.Arena.Gamers(Ключ1).Vehicles(vKey).Prefs.ТипТехники)

            Dim Машина = If(хуёвоНачало,
                    "Unknown",
                    ThisReplay.Arena.Gamers(Ключ1).Vehicles(vKey).Prefs.Машина)

            Dim Ник = ПересчитатьНик(ThisReplay.Arena.Gamers(Ключ1).Name)


            ' The level is inverted and zero-padded so text order matches numeric order. Tier 10
            ' becomes "01" and tier 8 becomes "03", and "01" sorts first. CDbl needs the level
            ' text to be numeric.
            Dim НовыйЭлемент = Команда & "|" &
                    (11 - CDbl(УровеньМашины)).ToString("00") & "|" &
                    ТипТехники & "|" &
                    Машина & "|" &
                    ПересчитатьНик(Ник) & "|" &
                    Ключ1
            If Not ВзводСортировка.ContainsKey(Команда) Then
                ВзводСортировка.Add(Команда, New List(Of String))
            End If
            ВзводСортировка.Item(Команда).Add(НовыйЭлемент)
        Next


        'сортируем списки
        For Each Ключ1 As String In ВзводСортировка.Keys
            ВзводСортировка(Ключ1).Sort()

            'заполняем ячейку Позиция в команде
            For i = 0 To ВзводСортировка(Ключ1).Count - 1
                ' The player key is the sixth field. It is read back after sorting to set
                ' ПозицияВкоманде as the 1-based place within the team.
                Dim Временно = Split(ВзводСортировка(Ключ1)(i), "|")
                Dim ключИгрока = Временно(5)
                ThisReplay.Arena.Gamers(ключИгрока).ПозицияВкоманде = i + 1
            Next
        Next

    End Sub

    ''' <summary>
    ''' Maps each character of the nick to the element at the same index in сортировочныйМассив,
    ''' followed by "-". Characters missing from прямойМассив are dropped. Both arrays must be
    ''' filled and parallel before this is called. For example, a character at index 3 of
    ''' прямойМассив adds сортировочныйМассив(3) &amp; "-".
    ''' </summary>
    Private Function ПересчитатьНик(nick As String) As String
        ПересчитатьНик = ""
        Dim array As ArrayList
        array = New ArrayList
        array.AddRange(прямойМассив)
        For i = 0 To nick.Length - 1
            Dim СимволНика As String = nick(i)
            ' ArrayList.IndexOf matches with Equals, so case and the exact character matter.
            Dim Номер = array.IndexOf(СимволНика)
            If Номер > -1 Then
                ПересчитатьНик &= сортировочныйМассив(Номер) + "-"
            End If
        Next
    End Function

    ''' <summary>
    ''' Runs only for full replays in ranked mode.
    ''' </summary>
    Public Sub Enrich_RangSchevron()
        If Not ThisReplay.FileOnHdd.IsFullReplay Then Exit Sub
        If ThisReplay.Arena.RollPrefs.РежимИгры <> СписокРежимов.РанговыйБой Then Exit Sub

        ' Reads the avatars dictionary of ReplayObjects(1). A player is skipped unless prevAccRank
        ' exists and holds exactly two values, the rank first and the chevron second.
        For Each wgId As String In ReplayObjects(1).Словари("avatars").Словари.Keys
            If Not ReplayObjects(1).Словари("avatars").Словари(wgId).ПеречисленияПростые.ContainsKey("prevAccRank") Then
                Continue For
            End If
            If ReplayObjects(1).Словари("avatars").Словари(wgId).ПеречисленияПростые("prevAccRank").Count <> 2 Then
                Continue For
            End If
            ' Each qualifying wgId is expected to be present in the WgId_BattleId map, which turns
            ' it into the battle id used by Gamers.
            Dim Здесь = ThisReplay.Matrix.WgId_BattleId(wgId)
            ThisReplay.Arena.Gamers(Здесь).ТекущийРанг = ReplayObjects(1).Словари("avatars").Словари(wgId).ПеречисленияПростые("prevAccRank")(0)
            ThisReplay.Arena.Gamers(Здесь).ТекущийРанговыйШеврон = ReplayObjects(1).Словари("avatars").Словари(wgId).ПеречисленияПростые("prevAccRank")(1)
        Next
    End Sub

    ''' <summary>
    ''' Produces two results: a relative folder path from FileSortingMask and a file name from
    ''' FileRenameMask. The order of mask entries sets the order of path levels and name parts, and
    ''' unknown entries are ignored.
    ''' </summary>
    Public Sub Enrich_FileNaming()
        Dim FolderRenameMask As String = ""
        Dim FolderResortMask As String = ""
        Dim Здесь = ThisReplay.Author.BattleId

        ' Each folder field adds "\" and a value, which is one nesting level. For example, Map
        ' then Result gives "\<map code>\<result>". Fields without data add nothing: no
        ' markOfMastery, no finishReason, or Rang and Shevron outside ranked battles.
        If GlobalPref.FileSortingMask.Count > 0 Then
            For Each ПолеФильтра As String In GlobalPref.FileSortingMask
                Select Case ПолеФильтра
                    Case GlobalPref.FolderNaming.battleType
                        FolderResortMask &= "\" & ThisReplay.Arena.RollPrefs.BattleType
                    Case GlobalPref.FolderNaming.BattleTypeRus
                        FolderResortMask &= "\" & ThisReplay.Arena.RollPrefs.РежимИгры
                    Case GlobalPref.FolderNaming.BlogerAllyTeam
                        FolderResortMask &= "\" & ThisReplay.Arena.TeamPrefs(ThisReplay.Author.Team).КодБлогера
                    Case GlobalPref.FolderNaming.BlogerEnemyTeam
                        ' The enemy is team "1" when the author is in team "2", and team "2"
                        ' otherwise.
                        FolderResortMask &= "\" & ThisReplay.Arena.TeamPrefs(If(ThisReplay.Author.Team = "2", "1", "2")).КодБлогера

                    Case GlobalPref.FolderNaming.ClassSign
                        If ThisReplay.CommonTags.ContainsKey("markOfMastery") Then
                            Dim Rang = ThisReplay.CommonTags("markOfMastery")
                            ' Codes "1" to "3" map to the degrees in reverse order, "4" maps to
                            ' master and "0" to a no-class folder. Any other value is used as the
                            ' folder name as it stands.
                            Select Case Rang
                                Case "0"
                                    Rang = "без классности"
                                Case "1"
                                    Rang = "3 степень"
                                Case "2"
                                    Rang = "2 степень"
                                Case "3"
                                    Rang = "1 степень"
                                Case "4"
                                    Rang = "_Мастер"
                            End Select
                            FolderResortMask &= "\" & Rang
                        End If

                    Case GlobalPref.FolderNaming.ClientVer
                        FolderResortMask &= "\" & ThisReplay.ClientVersion.Basic
                    Case GlobalPref.FolderNaming.Cluster
                        FolderResortMask &= "\" & ThisReplay.Arena.ServerPrefs.ServerCluster


                    Case GlobalPref.FolderNaming.finishReason
                        If ThisReplay.CommonTags.ContainsKey("finishReason") Then
                            Dim FinishReason = ThisReplay.CommonTags("finishReason")
                            FolderResortMask &= "\" & FinishReason
                        End If

                    Case GlobalPref.FolderNaming.GameMode
                        FolderResortMask &= "\" & ThisReplay.Arena.RollPrefs.РежимИгры
                    Case GlobalPref.FolderNaming.gameplayID
                        FolderResortMask &= "\" & ThisReplay.Arena.RollPrefs.GameplayID
                    Case GlobalPref.FolderNaming.GameVer
                        FolderResortMask &= "\" & ThisReplay.ClientVersion.BasicNoBuild
                    Case GlobalPref.FolderNaming.Map
                        FolderResortMask &= "\" & ThisReplay.Arena.MapPrefs.КодКарты
                    Case GlobalPref.FolderNaming.MapRus
                        FolderResortMask &= "\" & ThisReplay.Arena.MapPrefs.РусскоеИмяКарты

                    Case GlobalPref.FolderNaming.NickName
                        FolderResortMask &= "\" & ThisReplay.Arena.Gamers(Здесь).Name
                    Case GlobalPref.FolderNaming.NickWithClan   'автор
                        ' The clan abbreviation is added in brackets only when it is non-empty, as
                        ' in "Nick [ABC]".
                        FolderResortMask &= "\" & If(ThisReplay.Arena.Gamers(Здесь).ClanAbbrev.Count > 0,
                        ThisReplay.Arena.Gamers(Здесь).Name & " [" & ThisReplay.Arena.Gamers(Здесь).ClanAbbrev & "]",
                        ThisReplay.Arena.Gamers(Здесь).Name)

                    Case GlobalPref.FolderNaming.Rang   'автор
                        If ThisReplay.Arena.RollPrefs.РежимИгры = СписокРежимов.РанговыйБой Then
                            FolderResortMask &= "\" & ThisReplay.Arena.Gamers(Здесь).ТекущийРанг
                        End If
                    Case GlobalPref.FolderNaming.Respawn
                        FolderResortMask &= "\" & ThisReplay.Author.Team

                    Case GlobalPref.FolderNaming.Result 'автор -- по его команде
                        FolderResortMask &= "\" & ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя

                    Case GlobalPref.FolderNaming.ResultExt  'автор -- по его команде
                        FolderResortMask &= "\" & ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно

                    Case GlobalPref.FolderNaming.Server
                        FolderResortMask &= "\" & ThisReplay.Arena.ServerPrefs.ServerName

                    Case GlobalPref.FolderNaming.Shevron   'автор
                        If ThisReplay.Arena.RollPrefs.РежимИгры = СписокРежимов.РанговыйБой Then
                            FolderResortMask &= "\" & ThisReplay.Arena.Gamers(Здесь).ТекущийРанговыйШеврон
                        End If

                    Case GlobalPref.FolderNaming.VehicleRus 'автор
                        ' The vehicle name comes from the first entry of the author's
                        ' UsedVehicles.
                        FolderResortMask &= "\" & ThisReplay.Arena.Gamers(Здесь).Vehicles(ThisReplay.Arena.Gamers(Здесь).UsedVehicles(0)).Prefs.Машина
                    Case GlobalPref.FolderNaming.VehicleType 'автор
                        FolderResortMask &= "\" & ThisReplay.Arena.Gamers(Здесь).VehicleType
                End Select


            Next
        End If


        ' Each file field starts with a space, and the leading space is trimmed after the loop.
        If GlobalPref.FileRenameMask.Count > 0 Then


            For Each ПолеФильтра As String In GlobalPref.FileRenameMask
                Select Case ПолеФильтра
                    Case GlobalPref.FileNaming.BattleDate
                        FolderRenameMask &= " " & ThisReplay.Arena.RollDate.ДатаВремя
                    Case GlobalPref.FileNaming.BattleLevel
                        FolderRenameMask &= " " & ThisReplay.Arena.RollPrefs.Уровеньбоя
                    Case GlobalPref.FileNaming.BattleTypeRus
                        FolderRenameMask &= " " & ThisReplay.Arena.RollPrefs.ВидБоя
                    Case GlobalPref.FileNaming.ClassSign
                        If ThisReplay.CommonTags.ContainsKey("markOfMastery") Then
                            Dim Rang = ThisReplay.CommonTags("markOfMastery")
                            ' Unlike the folder case, "0" adds nothing. Other unmapped values are
                            ' appended as they stand, with no leading space.
                            Select Case Rang
                                Case "0"
                                    Rang = ""
                                Case "1"
                                    Rang = " [3 степень]"
                                Case "2"
                                    Rang = " [2 степень]"
                                Case "3"
                                    Rang = " [1 степень]"
                                Case "4"
                                    Rang = " [Мастер]"
                            End Select
                            FolderRenameMask &= Rang
                        End If

                    Case GlobalPref.FileNaming.ClientVer
                        FolderRenameMask &= " " & ThisReplay.ClientVersion.Basic
                    Case GlobalPref.FileNaming.MapRus
                        FolderRenameMask &= " " & ThisReplay.Arena.MapPrefs.РусскоеИмяКарты
                    Case GlobalPref.FileNaming.NickName
                        FolderRenameMask &= " " & ThisReplay.Arena.Gamers(Здесь).Name

                    Case GlobalPref.FileNaming.Result 'автор -- по его команде
                        FolderRenameMask &= " " & ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя
                    Case GlobalPref.FileNaming.Server
                        FolderRenameMask &= " " & ThisReplay.Arena.ServerPrefs.ServerName

                    Case GlobalPref.FileNaming.StandartWgName
                        ' This replaces every part collected before it, while fields after it
                        ' still append. For example, NickName, StandartWgName, MapRus gives the WG
                        ' name followed by " <map>".
                        FolderRenameMask = Get_StandartWgName()

                    Case GlobalPref.FileNaming.VehicleRus 'автор
                        FolderRenameMask &= " " & ThisReplay.Arena.Gamers(Здесь).Vehicles(ThisReplay.Arena.Gamers(Здесь).UsedVehicles(0)).Prefs.Машина
                End Select
            Next
        End If

        ' The path is stored as built, including its leading backslash, and is empty when no
        ' folder field matched.
        ThisReplay.FileOnHdd.FilePathForResort = FolderResortMask
        FolderRenameMask = Trim(FolderRenameMask)


        ' If no field produced text, the original file name is kept. Otherwise the replay
        ' extension is appended, so "Nick Map" becomes "Nick Map" plus РасширениеРеплея.
        If FolderRenameMask = "" Then
            ThisReplay.FileOnHdd.FileNameForRename = ThisReplay.FileOnHdd.FileName
        Else
            ThisReplay.FileOnHdd.FileNameForRename = FolderRenameMask & ThisReplay.FileOnHdd.РасширениеРеплея
        End If
    End Sub

    ''' <summary>
    ''' Joins the WG-format date, the author's vehicle type and the map code with underscores, as
    ''' "&lt;date&gt;_&lt;type&gt;_&lt;map&gt;".
    ''' </summary>
    Public Function Get_StandartWgName() As String
        Dim Дата As String = ThisReplay.Arena.RollDate.ДатаВремяWG
        Dim Техника As String = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).VehicleType
        Dim Карта As String = ThisReplay.Arena.MapPrefs.КодКарты
        Return Дата & "_" & Техника & "_" & Карта
    End Function


    ''' <summary>
    ''' Gates all key sorting on developer mode.
    ''' </summary>
    Public Function МожноОтсортировать() As Boolean
        If Not GlobalPref.РежимРазработчикаВключен Then Return False
        Return True
    End Function

    Public Sub Sorting()
        If Not МожноОтсортировать() Then Exit Sub
        Отсортировать_CommonTags()
    End Sub

    Public Sub Отсортировать_CommonTags()
        ОтсортироватьСловарь(ThisReplay.CommonTags)
    End Sub

    ''' <summary>
    ''' Takes Object, so it works on a dictionary through late binding. It builds a new
    ''' Dictionary(Of String, String) with keys added in sorted order and assigns it back through
    ''' ByRef, so the caller's variable now holds the new instance. Values must convert to String.
    ''' The method relies on the new dictionary enumerating in insertion order. The gate is checked
    ''' again so direct callers are covered too.
    ''' </summary>
    Public Sub ОтсортироватьСловарь(ByRef dict As Object)
        If Not МожноОтсортировать() Then Exit Sub
        'dict - Dictionary
        Dim newDictionary As New Dictionary(Of String, String)
        Dim list1 As New List(Of String)
        For Each старыйКлюч As Object In dict.Keys
            list1.Add(старыйКлюч)
        Next
        ' The default comparer is culture-sensitive, not ordinal.
        list1.Sort()
        For Each старыйКлюч As String In list1
            newDictionary.Add(старыйКлюч, dict(старыйКлюч))
        Next
        dict = newDictionary
    End Sub

    ''' <summary>
    ''' Nothing happens unless a binary part exists and is decrypted. IsProcessed is set only after
    ''' every step has run, so an exception in any step leaves it false.
    ''' </summary>
    Public Sub ДекодироватьБинарнуюЧасть()
        If ThisReplay.BinaryPart.NotExist Then Exit Sub
        If ThisReplay.BinaryPart.IsDecrypted Then
            DecodeAllPackets()
            AnalyzePackets_Productive()
            СохранитьЧат()
            Dim маршруты As New Cls_Draw_Routes
            ThisReplay.Arena.MapPrefs.СлойМаршрутовДляГлавнойФормы = маршруты.ПолучитьМаршрутыДляГлавнойФормы()
            ' The chronicle route layer is built only if Enrich_UI_Prefs has already enabled the
            ' chronicle button, so that method must run before this one.
            If ThisReplay.UI_Prefs.ПоказатьКнопкуХроники Then
                ThisReplay.Arena.MapPrefs.СлойМаршрутовДляХроникиБоя = маршруты.ПолучитьМаршрутыДляХроники()
            End If
            ThisReplay.BinaryPart.IsProcessed = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True when a library is missing. For each dll under LibsPath it tries to fetch
    ''' "&lt;name&gt;.dll_" and write it out. It stops at the first library still absent and sets
    ''' библиотекиНаМесте to False. When all three are present it sets the flag to True.
    ''' </summary>
    Private Function НеВсеБиблиотекиНаМесте() As Boolean
        Dim CheckedLibsNames As String() = {"BinaryExtractor", "BlowFish", "Zlib.Portable"}
        Dim getFile As New Cls_GetMyFile
        Dim Получено As Boolean

        For Each LibName As String In CheckedLibsNames
            Dim File2Dll As String = Path.Combine(GlobalPref.LibsPath, LibName & ".dll")
            If Not File.Exists(File2Dll) Then
                Dim MyByte() As Byte = getFile.FromSource(LibName & ".dll_", Получено)
                If Получено Then File.WriteAllBytes(File2Dll, MyByte)
                ' The second existence check decides the outcome, so a fetch that returns nothing
                ' counts as a missing library.
                If Not File.Exists(File2Dll) Then
                    библиотекиНаМесте = False
                    Return True
                End If
            End If
        Next

        библиотекиНаМесте = True
        Return False
    End Function


End Module
