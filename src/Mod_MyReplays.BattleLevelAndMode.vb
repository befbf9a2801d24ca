' Turns raw replay data into readable battle details. A set of helpers decodes little-endian
' numbers at an offset in the zero packet and returns them as text. The enrichment routines fill
' ThisReplay.Arena.RollPrefs. Enrich_RollPrefs derives the game mode first and the battle type
' second. Enrich_RollPrefsSpecialForUI adds level, anonymity and historical-nation data, but only
' in the UI and manager read modes. The level routine counts each team's vehicle levels into
' per-team counters, builds a balance string and a battle level from them, and then places the
' author's vehicle relative to the top level.
Imports System.IO
Imports source.GlobalPref

Partial Module Mod_MyReplays

#Region "Функции для интерпретации"
    ''' <summary>
    ''' Returns the single byte at offset x as decimal text, so x must be a valid index in
    ''' ZeroPacket.
    ''' </summary>
    Public Function ИнтерпретироватьКак_Byte(x As Integer) As String
        Return Convert.ToString(ThisReplay.BinaryPart.ZeroPacket(x))
    End Function
    Public Function ИнтерпретироватьКак_Int16(x As Integer) As String
        ' Copies the two bytes at x and x+1, and BinaryReader reads them little-endian: bytes 52
        ' and 18 give 52 + 18*256 = 4660. Both indexes must lie inside ZeroPacket.
        Dim Порция As Byte() = {ThisReplay.BinaryPart.ZeroPacket(x), ThisReplay.BinaryPart.ZeroPacket(x + 1)}
        Dim m = New MemoryStream(Порция)
        Dim r = New BinaryReader(m)
        Dim b As Integer = r.ReadInt16
        ' Disposing the reader also closes the MemoryStream it wraps.
        r.Dispose()
        Return Convert.ToString(b)
    End Function
    Public Function ИнтерпретироватьКак_Int32(x As Integer) As String
        ' Same pattern over four consecutive bytes, with the lowest-order byte first, so x through
        ' x+3 must exist.
        Dim Порция As Byte() = {ThisReplay.BinaryPart.ZeroPacket(x), ThisReplay.BinaryPart.ZeroPacket(x + 1), ThisReplay.BinaryPart.ZeroPacket(x + 2), ThisReplay.BinaryPart.ZeroPacket(x + 3)}
        Dim m = New MemoryStream(Порция)
        Dim r = New BinaryReader(m)
        Dim b = r.ReadInt32
        r.Dispose()
        Return Convert.ToString(b)
    End Function
    Public Function ИнтерпретироватьКак_Int64(x As Integer) As String
        ' Needs eight bytes, x through x+7, all inside ZeroPacket.
        Dim Порция As Byte() = {ThisReplay.BinaryPart.ZeroPacket(x), ThisReplay.BinaryPart.ZeroPacket(x + 1), ThisReplay.BinaryPart.ZeroPacket(x + 2), ThisReplay.BinaryPart.ZeroPacket(x + 3), ThisReplay.BinaryPart.ZeroPacket(x + 4), ThisReplay.BinaryPart.ZeroPacket(x + 5), ThisReplay.BinaryPart.ZeroPacket(x + 6), ThisReplay.BinaryPart.ZeroPacket(x + 7)}
        Dim m = New MemoryStream(Порция)
        Dim r = New BinaryReader(m)
        Dim b = r.ReadInt64
        r.Dispose()
        Return Convert.ToString(b)
    End Function
    ''' <summary>
    ''' The four bytes are read as an IEEE single. Convert.ToString formats with the current
    ''' culture, so the decimal separator in the text can vary by machine.
    ''' </summary>
    Public Function ИнтерпретироватьКак_Single(x As Integer) As String
        Dim Порция As Byte() = {ThisReplay.BinaryPart.ZeroPacket(x), ThisReplay.BinaryPart.ZeroPacket(x + 1), ThisReplay.BinaryPart.ZeroPacket(x + 2), ThisReplay.BinaryPart.ZeroPacket(x + 3)}
        Dim m = New MemoryStream(Порция)
        Dim r = New BinaryReader(m)
        Dim b = r.ReadSingle
        r.Dispose()
        Return Convert.ToString(b)
    End Function
    ''' <summary>
    ''' Eight bytes read as an IEEE double, with the same culture-dependent formatting as the single
    ''' version.
    ''' </summary>
    Public Function ИнтерпретироватьКак_Double(x As Integer) As String
        Dim Порция As Byte() = {ThisReplay.BinaryPart.ZeroPacket(x), ThisReplay.BinaryPart.ZeroPacket(x + 1), ThisReplay.BinaryPart.ZeroPacket(x + 2), ThisReplay.BinaryPart.ZeroPacket(x + 3), ThisReplay.BinaryPart.ZeroPacket(x + 4), ThisReplay.BinaryPart.ZeroPacket(x + 5), ThisReplay.BinaryPart.ZeroPacket(x + 6), ThisReplay.BinaryPart.ZeroPacket(x + 7)}
        Dim m = New MemoryStream(Порция)
        Dim r = New BinaryReader(m)
        Dim b = r.ReadDouble
        r.Dispose()
        Return Convert.ToString(b)
    End Function
#End Region

#Region "Обогащение"
    ''' <summary>
    ''' The mode step is the one that copies the battleType tag from CommonTags into
    ''' RollPrefs.BattleType, and it runs first here.
    ''' </summary>
    Public Sub Enrich_RollPrefs()
        Вычислить_РежимИгры()
        Вычислить_ТипБоя()
    End Sub
    Public Sub Enrich_RollPrefsSpecialForUI()
        ' Replays read in any other mode leave the level, balance, anonymity and historical-nation
        ' fields untouched.
        If ThisReplay.FileOnHdd.ReadMode = ReadModes.ForUI OrElse ThisReplay.FileOnHdd.ReadMode = ReadModes.ForManager Then
            Вычислить_УровеньБоя()
            Вычислить_НаличиеАнонимов()
            Вычислить_НацииИсторическогоБоя() '2022-07-12
        End If
    End Sub
    Public Sub Вычислить_УровеньБоя()
        ' Partial replays exit before any level field in RollPrefs is written, so those fields
        ' keep their earlier values.
        If ThisReplay.FileOnHdd.IsNotFullReplay Then Return


        ' The keys are strings. The integer team numbers 1..TeamPrefs.Count become "1", "2", and
        ' so on, and later lookups by Team or by the literals 1 and 2 are converted the same way.
        Dim ДопПеременные_Levels As Dictionary(Of String, LevelCounter) = New Dictionary(Of String, LevelCounter)
        Dim x As Integer = ThisReplay.Arena.TeamPrefs.Count
        For a = 1 To x
            Dim ts As New LevelCounter
            ДопПеременные_Levels.Add(a, ts)
        Next

        Dim b As String
        Dim ДопПеременные_TeamCounter, ДопПеременные_TotalsStr As String, ДопПеременные_TotalsInt As Integer, ДопПеременные_TotalsObj As String
        ' Counts only real players with at least one vehicle and a known level. For each gamer,
        ' only the vehicle under the first key is used.
        For Each b In ThisReplay.Arena.Gamers.Keys
            If ThisReplay.Arena.Gamers(b).ЭтоНаблюдатель Then Continue For
            If ThisReplay.Arena.Gamers(b).ЭтоБот Then Continue For
            If ThisReplay.Arena.Gamers(b).Vehicles.Count = 0 Then Continue For '20.03.2020
            ДопПеременные_TeamCounter = ThisReplay.Arena.Gamers(b).Team
            ДопПеременные_TotalsStr = ThisReplay.Arena.Gamers(b).GetVehiclesFirstKey
            ДопПеременные_TotalsObj = ThisReplay.Arena.Gamers(b).Vehicles(ДопПеременные_TotalsStr).Prefs.УровеньМашины

            ' Empty level text is skipped before Convert.ToInt32, which would throw on it.
            If ДопПеременные_TotalsObj = "" Then Continue For '03.07.2017
            ДопПеременные_TotalsInt = Convert.ToInt32(ДопПеременные_TotalsObj)
            ДопПеременные_Levels(ДопПеременные_TeamCounter).levels(ДопПеременные_TotalsInt) += 1
            ' top_level and low_level track each team's extremes; their starting values come from
            ' LevelCounter.
            If ДопПеременные_TotalsInt > ДопПеременные_Levels(ДопПеременные_TeamCounter).top_level Then
                ДопПеременные_Levels(ДопПеременные_TeamCounter).top_level = ДопПеременные_TotalsInt
            End If
            If ДопПеременные_TotalsInt < ДопПеременные_Levels(ДопПеременные_TeamCounter).low_level Then
                ДопПеременные_Levels(ДопПеременные_TeamCounter).low_level = ДопПеременные_TotalsInt
            End If
        Next
        'Вычисляем баланс боя
        Dim ДопПеременные_TeamCount As Integer
        Dim ДопПеременные_TempList As List(Of Integer), ДопПеременные_a, ДопПеременные_b As Integer
        For Each ДопПеременные_TotalsStr In ДопПеременные_Levels.Keys
            ДопПеременные_TempList = New List(Of Integer)
            ' Collects per-level counts from the lowest to the highest level. With 3 level-8, 5
            ' level-9 and 7 level-10 vehicles, the list is [3,5,7]. Levels inside the range with
            ' no vehicles add 0.
            For ДопПеременные_a = ДопПеременные_Levels(ДопПеременные_TotalsStr).low_level To ДопПеременные_Levels(ДопПеременные_TotalsStr).top_level
                ДопПеременные_TempList.Add(ДопПеременные_Levels(ДопПеременные_TotalsStr).levels(ДопПеременные_a))
            Next
            ДопПеременные_TeamCount = ДопПеременные_TempList.Count - 1
            ' Reads the list backwards, so the top level comes first: [3,5,7] becomes "7-5-3".
            For ДопПеременные_b = 0 To ДопПеременные_TeamCount
                ДопПеременные_Levels(ДопПеременные_TotalsStr).balance &= ДопПеременные_TempList(ДопПеременные_TeamCount - ДопПеременные_b)
                ' Puts a dash between entries but not after the last one.
                If ДопПеременные_TeamCount > ДопПеременные_b Then ДопПеременные_Levels(ДопПеременные_TotalsStr).balance &= "-"
            Next
            ' A top level below 11 is itself the battle level. A top of 11 gives low+2, so low 9
            ' and top 11 give 11. A top above 11 leaves battle_level as LevelCounter set it.
            Select Case ДопПеременные_Levels(ДопПеременные_TotalsStr).top_level
                Case Is < 11
                    ДопПеременные_Levels(ДопПеременные_TotalsStr).battle_level = ДопПеременные_Levels(ДопПеременные_TotalsStr).top_level
                Case 11
                    ДопПеременные_Levels(ДопПеременные_TotalsStr).battle_level = ДопПеременные_Levels(ДопПеременные_TotalsStr).low_level + 2
            End Select
        Next
        Dim ЭБоевойБой As Boolean = False
        ' The summary fields are written only when there are exactly two teams. Otherwise
        ' Балансбоя, Уровеньбоя, LowLevel and TopLevel keep their earlier values, and TopLevel is
        ' still used below.
        If ДопПеременные_Levels.Count = 2 Then
            ' Equal balances are stored once. If that string has no dash, each team was counted at
            ' a single level, and the battle is flagged ЭБоевойБой.
            If ДопПеременные_Levels(1).balance = ДопПеременные_Levels(2).balance Then
                ThisReplay.Arena.RollPrefs.Балансбоя = ДопПеременные_Levels(1).balance
                If InStr(ThisReplay.Arena.RollPrefs.Балансбоя, "-") = 0 Then
                    ЭБоевойБой = True
                End If
            Else
                ' A team with no counted vehicles is shown as "0", giving for example "0 / 7-5-3".
                If ДопПеременные_Levels(1).balance = "" Then ДопПеременные_Levels(1).balance = "0"
                If ДопПеременные_Levels(2).balance = "" Then ДопПеременные_Levels(2).balance = "0"
                ThisReplay.Arena.RollPrefs.Балансбоя = ДопПеременные_Levels(1).balance & " / " & ДопПеременные_Levels(2).balance
            End If
            ' Battle, low and top levels are taken from team 1 only.
            ThisReplay.Arena.RollPrefs.Уровеньбоя = ДопПеременные_Levels(1).battle_level
            ThisReplay.Arena.RollPrefs.LowLevel = ДопПеременные_Levels(1).low_level
            ThisReplay.Arena.RollPrefs.TopLevel = ДопПеременные_Levels(1).top_level
        End If
        'Определяем к какому уровню относится машина автора и записываем
        Dim ДопПеременные_FirstKey As String = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).GetVehiclesFirstKey
        ' The flag is True whenever the author's first vehicle key is anything other than "0".
        ThisReplay.Author.DefaultVehicleIsNotZeroSymbolInKey = (ДопПеременные_FirstKey <> "0")
        If ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Vehicles(ДопПеременные_FirstKey).Prefs.УровеньМашины = "" Then Return
        Dim ДопПеременные_УровеньБоя As Integer = Convert.ToInt32(ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Vehicles(ДопПеременные_FirstKey).Prefs.УровеньМашины)
        ' An author at TopLevel gets one of two tags, chosen by the single-level flag. An author
        ' below it gets the gap: top 10 and author 8 give " (+2 lvl)". An author above TopLevel
        ' leaves КУровнюМашины unchanged.
        Select Case ДопПеременные_УровеньБоя
            Case ThisReplay.Arena.RollPrefs.TopLevel
                If ЭБоевойБой = True Then
                    ThisReplay.Arena.RollPrefs.КУровнюМашины = " (одноуровневый)"
                Else
                    ThisReplay.Arena.RollPrefs.КУровнюМашины = " (в топе)"
                End If
            Case Is < ThisReplay.Arena.RollPrefs.TopLevel
                ThisReplay.Arena.RollPrefs.КУровнюМашины = " (+" & ThisReplay.Arena.RollPrefs.TopLevel - ДопПеременные_УровеньБоя & " lvl)"
        End Select
    End Sub
    Private Sub Вычислить_РежимИгры()
        'Определяем battleType
        If ThisReplay.CommonTags.ContainsKey("battleType") Then ThisReplay.Arena.RollPrefs.BattleType = CType(ThisReplay.CommonTags.Item("battleType"), Integer)

        ' BattleType is overwritten only when the battleType tag exists; otherwise its earlier
        ' value is the one mapped below. The mode text starts empty so that unmatched branches
        ' fall back to the number.
        Dim ДопПеременные_Режим As String = ""
        Dim ДопПеременные_ДатаКакЧисло As Long = ThisReplay.Arena.RollDate.ДатаКакЧисло
        ' Several codes share one name: 1 and 46, 2 and 25, 4 and 14, 10 and 20, 16 and 17, 18 and
        ' 19, and 29, 30 and 34. Codes not listed, such as 15 or 28, reach Case Else.
        Select Case ThisReplay.Arena.RollPrefs.BattleType
            Case 0 '18.04.2019 - странная непонятная штука. Встречается в совсем ранних реплеях. Если до конверсии, то это случайный бой
                ' Code 0 counts as a random battle only when the date number is below this
                ' threshold. Later replays keep the mode empty, and it becomes "0".
                If ДопПеременные_ДатаКакЧисло < 20130618030000 Then ДопПеременные_Режим = СписокРежимов.СлучайныйБой
            Case 1
                ДопПеременные_Режим = СписокРежимов.СлучайныйБой
            Case 2
                ДопПеременные_Режим = СписокРежимов.ТренировочныйБой
            Case 3
                ДопПеременные_Режим = СписокРежимов.РотныйБой
            Case 4
                ДопПеременные_Режим = СписокРежимов.Турнир
            Case 5
                ДопПеременные_Режим = СписокРежимов.ВысадкаВПровинцию
            Case 6
                ДопПеременные_Режим = СписокРежимов.БоевоеОбучение
            Case 7
                ДопПеременные_Режим = СписокРежимов.КомандныйБой
            Case 8
                ДопПеременные_Режим = СписокРежимов.ИсторическийБой
            Case 9 '17.01.2023 - логические проверки режимов игры
                ПроверитьРежимНомер_9(ДопПеременные_Режим, ДопПеременные_ДатаКакЧисло)
            Case 10
                ДопПеременные_Режим = СписокРежимов.Вылазка
            Case 11
                ДопПеременные_Режим = СписокРежимов.БитваЗаУкрепрайон
            Case 12
                ДопПеременные_Режим = СписокРежимов.Ладдер
            Case 13
                ДопПеременные_Режим = СписокРежимов.ГлобальнаяКарта
            Case 14
                ДопПеременные_Режим = СписокРежимов.Турнир
            Case 16
                ДопПеременные_Режим = СписокРежимов.УчебныйБой
            Case 17
                ДопПеременные_Режим = СписокРежимов.УчебныйБой
            Case 18
                ДопПеременные_Режим = СписокРежимов.БойДоПоследнего
            Case 19
                ДопПеременные_Режим = СписокРежимов.БойДоПоследнего
            Case 20
                ДопПеременные_Режим = СписокРежимов.Вылазка
            Case 21
                ДопПеременные_Режим = СписокРежимов.Наступление
            Case 22
                ДопПеременные_Режим = СписокРежимов.РанговыйБой
            Case 23
                ДопПеременные_Режим = СписокРежимов.УчебныйПолигон
            Case 24
                ДопПеременные_Режим = СписокРежимов.ГенеральноеСражение
            Case 25
                ДопПеременные_Режим = СписокРежимов.ТренировочныйБой
            Case 26
                ДопПеременные_Режим = СписокРежимов.Вторжение_2017
                ThisReplay.Arena.RollPrefs.Событие = "Halloween 2017" 'Именно так записали в replay
            Case 27
                ДопПеременные_Режим = СписокРежимов.ЛинияФронта
                ' The event text is the mode name itself.
                ThisReplay.Arena.RollPrefs.Событие = ДопПеременные_Режим
            Case 29
                ДопПеременные_Режим = СписокРежимов.СтальнойОхотник
            Case 30
                ДопПеременные_Режим = СписокРежимов.СтальнойОхотник
            Case 31
                ДопПеременные_Режим = СписокРежимов.БольшиеГонки_2019_Турнир
            Case 32
                ' When Enriched_BobInfo returns True, the client version picks the event year. A
                ' LongDigits value at or above the last threshold matches no case, leaves the mode
                ' empty and so falls back to "32".
                If Enriched_BobInfo() Then
                    Select Case ThisReplay.ClientVersion.LongDigits
                        Case Is < 1090000000000000
                            ДопПеременные_Режим = СписокРежимов.БитваБлогеров2020
                        Case Is < 1200000000000000
                            ДопПеременные_Режим = СписокРежимов.БитваБлогеров2021
                        Case Is < 1330000000000000
                            ДопПеременные_Режим = СписокРежимов.БитваБлогеров2025
                    End Select
                Else
                    ДопПеременные_Режим = СписокРежимов.Схватка
                End If
            Case 34 'Стальной Охотник 1.0
                ДопПеременные_Режим = СписокРежимов.СтальнойОхотник
            Case 36
                ДопПеременные_Режим = СписокРежимов.Схватка
            Case 37
                ДопПеременные_Режим = СписокРежимов.РазведкаБоем
            Case 38
                ДопПеременные_Режим = СписокРежимов.Топография
            Case 40
                ДопПеременные_Режим = СписокРежимов.ИскусствоСтратегии
            Case 42
                ДопПеременные_Режим = СписокРежимов.Аркада
            Case 43
                ДопПеременные_Режим = СписокРежимов.Натиск
            Case 44
                ДопПеременные_Режим = СписокРежимов.Разминка
            Case 46 'Случайник третьей версии
                ДопПеременные_Режим = СписокРежимов.СлучайныйБой
            Case 47
                ДопПеременные_Режим = СписокРежимов.Onslaught7v7
            Case 48
                ДопПеременные_Режим = СписокРежимов.ЛегендыНатиска
            Case 50
                ДопПеременные_Режим = СписокРежимов.Полигон
            Case 100
                ' Codes 100 look the same for both modes, so the author's VehicleType decides:
                ' containing "ussr" gives Сценарии, anything else gives Истории.
                If ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).VehicleType.Contains("ussr") Then ДопПеременные_Режим = СписокРежимов.Сценарии Else ДопПеременные_Режим = СписокРежимов.Истории '16.09.2024 - сценарии и истории стали одинаковыми и пришлось делать перебор стран
            Case 200
                ДопПеременные_Режим = СписокРежимов.ЦарствоТеней
            Case Else
                ДопПеременные_Режим = "UNKNOWN MODE " & ThisReplay.Arena.RollPrefs.BattleType
                ThisReplay.EnrichErrors.Add("Неизвестный режим " & ThisReplay.Arena.RollPrefs.BattleType)
        End Select
        ' Any branch that left the mode empty falls back to the numeric code as text.
        If ДопПеременные_Режим = "" Then ДопПеременные_Режим = ThisReplay.Arena.RollPrefs.BattleType
        ThisReplay.Arena.RollPrefs.РежимИгры = ДопПеременные_Режим

        ' This only ever sets the flag to True. Other modes leave it at whatever value it already
        ' had.
        If ДопПеременные_Режим = СписокРежимов.СлучайныйБой Or ДопПеременные_Режим = СписокРежимов.РазведкаБоем Then ThisReplay.Arena.RollPrefs.ИдётВСтатистикуСлучайныхБоёв = True

    End Sub

#End Region



End Module
