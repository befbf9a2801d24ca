''' <summary>
''' Resolves client version strings and item codes into image file names and text strings from
''' versioned lookup tables. ThisReplay.UseEuropeDictionaries picks which of two table sets is used.
''' Each table object exposes a code list (указательКодов), a version list (указательВерсийКлиента)
''' and a matrix whose rows are "|"-separated cells, one per version. The private matrix helpers
''' find a row by code and a cell by exact version string. The ВычислитьВерсию functions run before
''' them: when dev_режимСовместимостиВерсийВключен is on, they snap an arbitrary client version onto
''' one the table lists, comparing versions as numbers from ConvertVerToUniversalLong.
''' </summary>
Public Class Cls_GetWotData
    ''' <summary>
    ''' Builds a banner from the newest version of each table set. Replace then drops a ".0" that
    ''' sits just before a separator, so "1.20.0  *" becomes "1.20  *".
    ''' </summary>
    Public Function Совместимость() As String
        Dim v As String
        v = $"  *  Мир танков v{СамаяСвежаяВерсия_Lesta()}  *  World of Tanks v{СамаяСвежаяВерсия_WG()}  *"
        v = Replace(v, ".0  *", "  *")
        Return v
    End Function

    ''' <summary>
    ''' Takes the last entry of the version list, so it relies on that list being in ascending
    ''' order; an empty list would make the index -1.
    ''' </summary>
    Public Function СамаяСвежаяВерсия_Lesta() As String
        Dim div As New Cls_Picts_Vehicle
        Return div.указательВерсийКлиента(div.указательВерсийКлиента.Length - 1)
    End Function
    ''' <summary>
    ''' Same as the method above, but it reads the European vehicle icon table.
    ''' </summary>
    Public Function СамаяСвежаяВерсия_WG() As String
        Dim div As New Cls_EU_Picts_Vehicle
        Return div.указательВерсийКлиента(div.указательВерсийКлиента.Length - 1)
    End Function
    ''' <summary>
    ''' Maps a requested client version to the one whose icon column should be used. With the
    ''' compatibility mode off, the request passes through untouched, and 0.10.0 in either spelling
    ''' is pinned to 0.9.12 before any table is read.
    ''' </summary>
    Public Function ВычислитьВерсиюДляИконкиТанка(clientVersionForPlay As String) As String
        If dev_режимСовместимостиВерсийВключен = False Then Return clientVersionForPlay
        If clientVersionForPlay = "0.10.0" Or clientVersionForPlay = "0.10.0.0" Then Return "0.9.12"

        ' Declared without a type so it can hold either table class; its fields are then read by
        ' name through ПолеТаблицы rather than through a shared interface.
        Dim container

        If ThisReplay.UseEuropeDictionaries = True Then
            container = New Cls_EU_Picts_Vehicle
        Else
            container = New Cls_Picts_Vehicle
        End If

        Dim указательВерсийКлиента As New List(Of String)
        указательВерсийКлиента.AddRange(ПолеТаблицы(container, "указательВерсийКлиента"))

        Dim номерСтроки As Integer
        номерСтроки = указательВерсийКлиента.IndexOf(clientVersionForPlay)
        If номерСтроки > -1 Then Return clientVersionForPlay

        ' For example, "0.9.12" converts to 901200, and every list entry is converted the same way
        ' inside the loop.
        Dim ver As Long = ConvertVerToUniversalLong(clientVersionForPlay)

        Dim count As Integer = указательВерсийКлиента.Count
        Dim n_ As Long
        Dim v As String
        ' Walks the list from newest to oldest, so the list must be in ascending version order.
        ' Entries are compared by ConvertVerToUniversalLong. The first entry not above the
        ' request decides: an equal one is returned, and a lower one means the next newer entry is
        ' used. With 0.9.10, 0.9.12, 0.9.15, a request for 0.9.13 stops at 0.9.12 (i = 1) and
        ' returns index 3 - 1 = 2, which is 0.9.15.
        For i = 0 To count - 1
            v = указательВерсийКлиента(count - 1 - i)
            n_ = ConvertVerToUniversalLong(v)
            Select Case n_
                Case Is = ver
                    Return v
                Case Is < ver
                    If i = 0 Then Return v
                    Return указательВерсийКлиента(count - i)
            End Select
        Next i

        ' Reached when every listed version is above the request, or the list is empty; the
        ' request is then returned unchanged even though the table does not list it.
        Return clientVersionForPlay
    End Function
    ''' <summary>
    ''' Same search as ВычислитьВерсиюДляИконкиТанка, but against the large-icon tables, whose
    ''' version lists can differ. An unlisted version is rounded up to the next newer listed one, or
    ''' down to the newest when the request is beyond all of them.
    ''' </summary>
    Public Function ВычислитьВерсиюДляБольшойИконкиТанка(clientVersionForPlay As String) As String
        If dev_режимСовместимостиВерсийВключен = False Then Return clientVersionForPlay
        If clientVersionForPlay = "0.10.0" Or clientVersionForPlay = "0.10.0.0" Then Return "0.9.12"

        Dim container

        If ThisReplay.UseEuropeDictionaries = True Then
            container = New Cls_EU_Picts_Vehicle_big
        Else
            container = New Cls_Picts_Vehicle_big
        End If

        Dim указательВерсийКлиента As New List(Of String)
        указательВерсийКлиента.AddRange(ПолеТаблицы(container, "указательВерсийКлиента"))

        Dim номерСтроки As Integer
        номерСтроки = указательВерсийКлиента.IndexOf(clientVersionForPlay)
        If номерСтроки > -1 Then Return clientVersionForPlay

        Dim ver As Long = ConvertVerToUniversalLong(clientVersionForPlay)

        Dim count As Integer = указательВерсийКлиента.Count
        Dim n_ As Long
        Dim v As String
        For i = 0 To count - 1
            v = указательВерсийКлиента(count - 1 - i)
            n_ = ConvertVerToUniversalLong(v)
            Select Case n_
                Case Is = ver
                    Return v
                Case Is < ver
                    If i = 0 Then Return v
                    Return указательВерсийКлиента(count - i)
            End Select
        Next i

        Return clientVersionForPlay
    End Function
    ''' <summary>
    ''' Same rounding as the icon lookups, but against the vehicle text-key tables. Instead of
    ''' returning from inside the loop, it overwrites clientVersion and leaves with Exit For, so the
    ''' final Return covers the matched, rounded and not-found cases alike.
    ''' </summary>
    Public Function ВычислитьВерсиюДляОписанияТанка(clientVersion As String) As String
        If dev_режимСовместимостиВерсийВключен = False Then Return clientVersion
        If clientVersion = "0.10.0" Or clientVersion = "0.10.0.0" Then Return "0.9.12"

        Dim container

        If ThisReplay.UseEuropeDictionaries = True Then
            container = New Cls_EU_Texts_Vehicle_keys
        Else
            container = New Cls_Texts_Vehicle_keys
        End If

        Dim указательВерсийКлиента As New List(Of String)
        указательВерсийКлиента.AddRange(ПолеТаблицы(container, "указательВерсийКлиента"))

        Dim номерСтроки As Integer
        номерСтроки = указательВерсийКлиента.IndexOf(clientVersion)
        If номерСтроки > -1 Then Return clientVersion    'проверяем - если требуется ПОЛНОЕ совпадение версии без пересчётов [0.9.17.1.1]

        Dim ver As Long = ConvertVerToUniversalLong(clientVersion)

        Dim count As Integer = указательВерсийКлиента.Count
        Dim n_ As Long
        Dim v As String
        For i = 0 To count - 1
            v = указательВерсийКлиента(count - 1 - i)
            n_ = ConvertVerToUniversalLong(v)
            Select Case n_
                Case Is = ver
                    clientVersion = v
                    Exit For
                Case Is < ver
                    If i = 0 Then
                        clientVersion = v
                    Else
                        ' With i above 0, count - i is the entry just newer than the one that fell
                        ' below the request.
                        clientVersion = указательВерсийКлиента(count - i)
                    End If
                    Exit For
            End Select
        Next i

        Return clientVersion
    End Function

    ''' <summary>
    ''' Achievement codes are lowercased before lookup, so the code list must hold them in lower
    ''' case. An unknown code or version yields "achievment_noImage.png" through the helper's
    ''' default.
    ''' </summary>
    Public Function ПолучитьИмяФайла_НаградаНаЛенту(код As String, версияКлиента As String) As String 'Component.insignia
        Dim img_

        If ThisReplay.UseEuropeDictionaries = True Then
            img_ = New Cls_EU_Picts_Achievment
        Else
            img_ = New Cls_Picts_Achievment
        End If

        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы(LCase(код), версияКлиента, img_)
        Return "achievment_" & id & ".png"
    End Function
    ''' <summary>
    ''' Same lookup as the ribbon variant, but in the large achievement tables, giving an
    ''' achievment_big_ name.
    ''' </summary>
    Public Function ПолучитьИмяФайла_НаградаБольшая(код As String, версияКлиента As String) As String 'Component.insignia
        Dim img_

        If ThisReplay.UseEuropeDictionaries = True Then
            img_ = New Cls_EU_Picts_Achievment_big
        Else
            img_ = New Cls_Picts_Achievment_big
        End If

        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы(LCase(код), версияКлиента, img_)
        Return "achievment_big_" & id & ".png"
    End Function
    Public Function ПолучитьИмяФайла_Нашивка(код As String, версияКлиента As String) As String 'Component.insignia
        Dim img_

        If ThisReplay.UseEuropeDictionaries = True Then
            img_ = New Cls_EU_Picts_Badge
        Else
            img_ = New Cls_Picts_Badge
        End If

        ' Badge lookups prefix "badge_" to the code and, unlike the achievement lookups, do not
        ' lowercase it.
        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы("badge_" & код, версияКлиента, img_)
        Return "badges_" & id & ".png"
    End Function
    Public Function ПолучитьИмяФайла_НашивкаБольшая(код As String, версияКлиента As String) As String 'Component.insignia
        Dim img_

        If ThisReplay.UseEuropeDictionaries = True Then
            img_ = New Cls_EU_Picts_Badge_big
        Else
            img_ = New Cls_Picts_Badge_big
        End If

        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы("badge_" & код, версияКлиента, img_)
        Return "badges_big_" & id & ".png"
    End Function

    ''' <summary>
    ''' Passes its ByVal parameter to a ByRef Sub, so the rename lands on this local copy and the
    ''' caller's string is not touched; the result comes back only through the return value.
    ''' </summary>
    Public Function КорректироватьКодКарты(mapName As String, версияКлиента As Long) As String
        КорректироватьКодКартыСтарыхВерсийКлиента(mapName, версияКлиента)
        Return mapName
    End Function

    Public Function КорректироватьКодМиниКарты(mapName As String, версияКлиента As Long) As String
        КорректироватьКодКартыСтарыхВерсийКлиента(mapName, версияКлиента)

        ' The minimap table keys these two maps under spellings that differ from the technical
        ' names, so they are rewritten after the old-code step.
        Select Case mapName
            Case Is = "14_siegfried_line_nom" : mapName = "14_siegried_nom"
            Case Is = "108_normandy_nom" : mapName = "108_normand_nom"
        End Select

        'Минимир отличается поскольку его назвали давным давно от тех. имён
        Return mapName
    End Function

    Public Function КорректироватьКодStatsКарты(mapName As String, версияКлиента As Long) As String
        КорректироватьКодКартыСтарыхВерсийКлиента(mapName, версияКлиента)

        ' The stats table uses another pair of names; "108_normandy_nom" is sent to a different
        ' numbered code.
        Select Case mapName
            Case Is = "14_siegfried_line_nom" : mapName = "14_siegfried_line"
            Case Is = "108_normandy_nom" : mapName = "208_bf_epic_normandy"
        End Select

        Return mapName
    End Function
    ''' <summary>
    ''' For versions at or below 700500 (what ConvertVerToUniversalLong gives for "0.7.5"),
    ''' unprefixed codes such as "karelia" become "01_karelia" through OldMapCodes. Newer versions,
    ''' and codes missing from the dictionary, keep the code as passed.
    ''' </summary>
    Public Sub КорректироватьКодКартыСтарыхВерсийКлиента(ByRef mapName As String, версияКлиента As Long)

        Select Case версияКлиента
            Case Is <= 700500 'для старых версий переименовываем файлы, поскольку после фикса багов у WG изменились коды в имени
                If OldMapCodes.ContainsKey(mapName) = True Then mapName = OldMapCodes(mapName)
            Case Else 'иначе работаем с новыми кодами карт
        End Select

    End Sub
    Public Function ПолучитьИмяФайла_MapStats(mapName As String, версияКлиента As Long) As String
        Dim picts

        If ThisReplay.UseEuropeDictionaries = True Then
            picts = New Cls_EU_Picts_Map_stats
        Else
            picts = New Cls_Picts_Map_stats
        End If

        ' Here only versions strictly below 700500 get the old-code mapping before the column
        ' lookup.
        If версияКлиента < 700500 Then 'для старых версий переименовываем файлы, поскольку после фикса багов у WG изменились коды в имени
            If OldMapCodes.ContainsKey(mapName) = True Then mapName = OldMapCodes(mapName)
        End If

        ' The version column is matched against the long's decimal string, so a version that
        ' ВычислитьВерсию_StatsMap_Long did not snap to a listed value gives
        ' "map_stats_noImage.jpg".
        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы_Long(mapName, версияКлиента, picts)

        Return "map_stats_" & id & ".jpg"
    End Function

    ''' <summary>
    ''' Reads four parallel lists: for a map at index k, кодыКарт(k) is the prefixed code,
    ''' кодыКартБезПрефикса(k) the bare code, and версииКарт(k) a "|"-separated cell per entry of
    ''' версииКлиентаИгры. mapName is ByRef, so the caller receives the prefixed code when a bare
    ''' one matched.
    ''' </summary>
    Public Function ПолучитьИмяФайла_Minimap(ByRef mapName As String, версияКлиента As String) As String
        Dim списокКодКарт As New List(Of String)
        Dim списокКодов As New List(Of String)
        Dim списокВерсийКарт As New List(Of String)
        Dim списокВерсийИгры As New List(Of String)

        If ThisReplay.UseEuropeDictionaries = True Then
            Dim container As New Cls_EU_Picts_Minimap
            списокКодКарт.AddRange(container.кодыКарт)
            списокКодов.AddRange(container.кодыКартБезПрефикса)
            списокВерсийКарт.AddRange(container.версииКарт)
            списокВерсийИгры.AddRange(container.версииКлиентаИгры)
        Else
            Dim container As New Cls_Picts_Minimap
            списокКодКарт.AddRange(container.кодыКарт)
            списокКодов.AddRange(container.кодыКартБезПрефикса)
            списокВерсийКарт.AddRange(container.версииКарт)
            списокВерсийИгры.AddRange(container.версииКлиентаИгры)
        End If

        If mapName = "north_america" Then mapName = "44_north_america"

        Dim res As Integer
        'проверяем сначала по кодам карт в виде с префиксами
        res = списокКодКарт.IndexOf(mapName)
        'если не найдено, проверяем в виде кодов до префиксов
        If res = -1 Then
            ' Reached only when the prefixed search failed. An index found here is also valid in
            ' the prefixed list and the version-cell list, because the lists are parallel.
            res = списокКодов.IndexOf(mapName)
            'если не найдено, возвращаем пустоту
            If res = -1 Then Return ""
            mapName = списокКодКарт(res) 'устанавливаем код с префиксом, если найден код без префикса
        End If

        Dim углыПоВерсиям() As String = Split(списокВерсийКарт(res), "|")

        ' Requires an exact version string match with no rounding, so an unlisted version yields
        ' "".
        res = списокВерсийИгры.IndexOf(версияКлиента)
        If res = -1 Then
            Return "" 'возвращаем пустоту, ибо указанная версия не найдена в списке (вообще не найдена даже приблизительно)
        End If

        'пришли сюда? Тогда мы получили номер повёрнутого минимира.
        'Собираем имя файла и возвращаем наверх
        Dim uglov As String = углыПоВерсиям(res)
        ' A cell value such as "2" gives the prefixed code plus "_v2". An empty cell gives the
        ' bare prefixed code; no extension is added in either case.
        If uglov <> "" Then uglov = "_v" & uglov
        Return mapName & uglov
    End Function

    Public Function ПолучитьИмяФайла_КонтурнаяИконкаТанка(идТанка As String, версияКлиента As String) As String
        ' Any id containing "HE2017_Minion" has "_Minion" removed, so it resolves to the same icon
        ' as the id without it.
        If InStr(идТанка, "HE2017_Minion") > 0 Then идТанка = Replace(идТанка, "_Minion", "")

        Dim picts

        If ThisReplay.UseEuropeDictionaries = True Then
            picts = New Cls_EU_Picts_Vehicle_contour
        Else
            picts = New Cls_Picts_Vehicle_contour
        End If

        ' The id is lowercased, and an unknown id or version gives "veh_contour_noImage.png".
        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы(LCase(идТанка), версияКлиента, picts)
        Return "veh_contour_" & id & ".png"
    End Function
    Public Function ПолучитьИмяФайла_ИконкаТанка(идТанка As String, версияКлиента As String) As String
        If InStr(идТанка, "HE2017_Minion") > 0 Then идТанка = Replace(идТанка, "_Minion", "")

        Dim picts

        If ThisReplay.UseEuropeDictionaries = True Then
            picts = New Cls_EU_Picts_Vehicle
        Else
            picts = New Cls_Picts_Vehicle
        End If

        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы(LCase(идТанка), версияКлиента, picts)
        Return "vehicle_" & id & ".png"
    End Function
    ''' <summary>
    ''' Keeps everything after the first "-", so "ussr-KV-1s" becomes "KV-1s". Without a "-", InStr
    ''' returns 0 and Mid from 1 keeps the whole id.
    ''' </summary>
    Public Function ПолучитьИмяФайла_БольшаяИконкаТанка(идТанка As String, версияКлиента As String) As String
        Dim pos As Integer
        pos = InStr(идТанка, "-")
        идТанка = Mid(идТанка, pos + 1)

        Dim picts

        If ThisReplay.UseEuropeDictionaries = True Then
            picts = New Cls_EU_Picts_Vehicle_big
        Else
            picts = New Cls_Picts_Vehicle_big
        End If

        Dim id As String = ПолучитьКодИмениФайлаИзМатрицы(LCase(идТанка), версияКлиента, picts)
        Return "vehicle_big_" & id & ".png"
    End Function

    ''' <summary>
    ''' Achievement text lookup; a found string that starts with "steam" is blanked, so those
    ''' entries read as not found.
    ''' </summary>
    Public Function ПолучитьКодНаграды(код As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_AchievmentID_keys
            strings = New Cls_EU_Texts_AchievmentID_strings
        Else
            keys = New Cls_Texts_AchievmentID_keys
            strings = New Cls_Texts_AchievmentID_strings
        End If

        Dim id As String = ПолучитьСтрокуОписанийИзМатрицы(код, версияКлиента, keys, strings)

        If Left(id, 5) = "steam" Then id = ""
        Return id
    End Function
    Public Function ПолучитьСтрокуОписанийАрены(код As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_Arena_keys
            strings = New Cls_EU_Texts_Arena_strings
        Else
            keys = New Cls_Texts_Arena_keys
            strings = New Cls_Texts_Arena_strings
        End If

        Return ПолучитьСтрокуОписанийИзМатрицы(код, версияКлиента, keys, strings)
    End Function
    Public Function ПолучитьСтрокуОписанийНашивки(кодНашивки As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_Badge_keys
            strings = New Cls_EU_Texts_Badge_strings
        Else
            keys = New Cls_Texts_Badge_keys
            strings = New Cls_Texts_Badge_strings
        End If

        Return ПолучитьСтрокуОписанийИзМатрицы(кодНашивки, версияКлиента, keys, strings)
    End Function
    Public Function ПолучитьСтрокуОбъектовКарты(кодКарты As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_Map_keys
            strings = New Cls_EU_Texts_Map_strings
        Else
            keys = New Cls_Texts_Map_keys
            strings = New Cls_Texts_Map_strings
        End If

        Return ПолучитьСтрокуОписанийИзМатрицы(кодКарты, версияКлиента, keys, strings)
    End Function
    Public Function ПолучитьСтрокуРазмеровКарты(кодКарты As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_MapSize_keys
            strings = New Cls_EU_Texts_MapSize_strings
        Else
            keys = New Cls_Texts_MapSize_keys
            strings = New Cls_Texts_MapSize_strings
        End If

        Return ПолучитьСтрокуОписанийИзМатрицы(кодКарты, версияКлиента, keys, strings)
    End Function
    Public Function ПолучитьСтрокуОписанийТипаБоя(код As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_Type_keys
            strings = New Cls_EU_Texts_Type_strings
        Else
            keys = New Cls_Texts_Type_keys
            strings = New Cls_Texts_Type_strings
        End If

        Return ПолучитьСтрокуОписанийИзМатрицы(код, версияКлиента, keys, strings)
    End Function
    ''' <summary>
    ''' When the lookup gives "", a fixed six-field "@"-separated placeholder is returned instead,
    ''' so callers that split the text still get fields.
    ''' </summary>
    Public Function ПолучитьСтрокуОписанийТанка(идТанка As String, версияКлиента As String) As String
        Dim keys
        Dim strings
        If ThisReplay.UseEuropeDictionaries = True Then
            keys = New Cls_EU_Texts_Vehicle_keys
            strings = New Cls_EU_Texts_Vehicle_strings
        Else
            keys = New Cls_Texts_Vehicle_keys
            strings = New Cls_Texts_Vehicle_strings
        End If

        Dim id As String = ПолучитьСтрокуОписанийИзМатрицы(идТанка, версияКлиента, keys, strings)
        If id = "" Then id = "страна@--@И@0@неизвестно@неизвестно"
        Return id
    End Function

    'Секция Функций-Процедур для обслуживания функций шейпинга извлечения данных из строк статистики Боя игрока
    Private Function ПолучитьКодИмениФайлаИзМатрицы(код As String, версияКлиента As String, picts As Object)
        ' Finds the row by code and the column by exact version string. An empty cell is filled
        ' from the first non-empty cell to its right: with row "a||c" and version index 1, cell 1
        ' is empty and "c" is returned. An unknown code or version, or no filled cell to the
        ' right, leaves "noImage". The return type is undeclared, so the string comes back as
        ' Object.
        Dim res As String = "noImage", ккарты As Long, вверсии As Long
        ккарты = Array.IndexOf(ПолеТаблицы(picts, "указательКодов"), код)
        If ккарты > -1 Then
            вверсии = Array.IndexOf(ПолеТаблицы(picts, "указательВерсийКлиента"), версияКлиента)
            If ккарты > -1 And вверсии > -1 Then
                Dim DataString() As String = Split(ПолеТаблицы(picts, "матрицаУказателей")(ккарты), "|")
                ' Count on a String counts its characters through LINQ, so this is a non-empty
                ' test.
                If DataString(вверсии).Count > 0 Then
                    res = DataString(вверсии)
                Else
                    For i = вверсии + 1 To DataString.Count - 1
                        If DataString(i).Count > 0 Then
                            res = DataString(i)
                            Exit For
                        End If
                    Next

                End If
            End If
        End If
        Return res
    End Function
    Private Function ПолучитьКодИмениФайлаИзМатрицы_Long(код As String, версияКлиента As Long, picts As Object)
        ' Same as the string helper, but the version column is found by the long's decimal string
        ' (901200 as "901200"), so the table must list versions in that form. An empty cell stays
        ' "noImage" with no fallback to the right.
        Dim res As String = "noImage", ккарты As Long, вверсии As Long
        ккарты = Array.IndexOf(ПолеТаблицы(picts, "указательКодов"), код)
        If ккарты > -1 Then
            вверсии = Array.IndexOf(ПолеТаблицы(picts, "указательВерсийКлиента"), версияКлиента.ToString)
            If ккарты > -1 And вверсии > -1 Then
                Dim DataString() As String = Split(ПолеТаблицы(picts, "матрицаУказателей")(ккарты), "|")
                If DataString(вверсии).Count > 0 Then
                    res = DataString(вверсии)
                End If
            End If
        End If
        Return res
    End Function

    Private Function ПолучитьСтрокуОписанийИзМатрицы(код As String, версияКлиента As String, ByRef textKeys As Object, ByRef textStrings As Object) As String
        ' Resolves text in two steps: the key table's cell holds a decimal index, and that index
        ' selects an entry of массивОписаний in the separate strings table. A missing code or
        ' version, an empty cell, a non-digit character or an index past the end each give "".
        Dim ккарты As Integer, вверсии As Integer
        ккарты = Array.IndexOf(ПолеТаблицы(textKeys, "указательКодов"), код)
        вверсии = Array.IndexOf(ПолеТаблицы(textKeys, "указательВерсийКлиента"), версияКлиента)
        If ккарты = -1 Or вверсии = -1 Then Return "" 'текст не найден. Это ошибка WG
        Dim DataString() As String = Split(ПолеТаблицы(textKeys, "матрицаУказателей")(ккарты), "|")
        Dim номерСтроки As String = DataString(вверсии)
        If Len(номерСтроки) = 0 Then Return "" 'отсутствует значение для ключа текста объекта в библиотеке
        Dim count As Integer = номерСтроки.Count - 1
        ' Reuses ккарты as the loop counter, because its row index is no longer needed after the
        ' split above. A cell such as "12a" returns "" here, before Convert.ToInt32 is reached.
        For ккарты = 0 To count
            If Not Char.IsDigit(номерСтроки.Chars(ккарты)) Then Return ""
        Next
        Dim ind As Integer = Convert.ToInt32(номерСтроки)
        Dim массивОписаний As New List(Of String)
        массивОписаний.AddRange(ПолеТаблицы(textStrings, "массивОписаний"))
        Dim res As String = ""
        ' An index at or past the end of the strings table leaves res as "".
        If ind < массивОписаний.Count Then
            res = массивОписаний(ind)
        Else
            ind = ind 'заглушка для отладки
        End If
        Return res
    End Function

    ''' <summary>
    ''' Snaps a version to a stats-map column as a long, rounding down: the newest listed value not
    ''' above the request is used, and anything older than the first listed value is raised to it.
    ''' Here 0.10.0 is remapped before the compatibility check, so it converts as 0.9.12 even with
    ''' the mode off.
    ''' </summary>
    Public Function ВычислитьВерсию_StatsMap_Long(clientVersionForPlay As String) As Long
        If clientVersionForPlay = "0.10.0" Or clientVersionForPlay = "0.10.0.0" Then clientVersionForPlay = "0.9.12"

        Dim ver As Long = ConvertVerToUniversalLong(clientVersionForPlay)

        If dev_режимСовместимостиВерсийВключен = False Then Return ver

        Dim container

        If ThisReplay.UseEuropeDictionaries = True Then
            container = New Cls_EU_Picts_Map_stats
        Else
            container = New Cls_Picts_Map_stats
        End If

        Dim указательВерсийКлиента As New List(Of String)
        указательВерсийКлиента.AddRange(ПолеТаблицы(container, "указательВерсийКлиента"))

        ' The list holds long-format strings such as "901200"; they convert implicitly to Long for
        ' the comparisons below.
        If указательВерсийКлиента.Contains(ver.ToString) = True Then Return ver

        ' The first entry is taken as the oldest; with "901200" first, a request of 800900 returns
        ' 901200.
        Dim startVer As Long = указательВерсийКлиента(0)

        If ver < startVer Then Return startVer

        Dim count As Integer = указательВерсийКлиента.Count
        Dim n_ As Long

        For i = 0 To count - 1
            n_ = указательВерсийКлиента(count - 1 - i)
            If n_ <= ver Then
                Return n_
            End If
        Next

        Return ver
    End Function
    ''' <summary>
    ''' Rounds down like the stats-map version, but works with version strings: it returns the
    ''' newest listed version not above the request. Anything below 800900 (what "0.8.9" converts
    ''' to) returns "0.8.9" without consulting the list.
    ''' </summary>
    Public Function ВычислитьВерсию_AchievementBig_String(clientVersionForPlay As String) As String
        If dev_режимСовместимостиВерсийВключен = False Then Return clientVersionForPlay
        If clientVersionForPlay = "0.10.0" Or clientVersionForPlay = "0.10.0.0" Then Return "0.9.12"

        Dim container

        If ThisReplay.UseEuropeDictionaries = True Then
            container = New Cls_EU_Picts_Achievment_big
        Else
            container = New Cls_Picts_Achievment_big
        End If

        Dim указательВерсийКлиента As New List(Of String)
        указательВерсийКлиента.AddRange(ПолеТаблицы(container, "указательВерсийКлиента"))

        If указательВерсийКлиента.Contains(clientVersionForPlay) = True Then Return clientVersionForPlay

        Dim ver As Long = ConvertVerToUniversalLong(clientVersionForPlay)
        If ver < 800900 Then Return "0.8.9"

        Dim ir As Integer
        Dim count As Integer = указательВерсийКлиента.Count
        Dim n_ As Long
        Dim v As String
        For i = 0 To count - 1
            ir = count - 1 - i
            v = указательВерсийКлиента(ir)
            n_ = ConvertVerToUniversalLong(v)
            If n_ <= ver Then
                Return v
            End If
        Next

        Return clientVersionForPlay
    End Function

    Function ConvertVerToUniversalLong(ver As String) As Long 'переводим версию клиента сразу в long-формат в рител. указателей массива string.Split
        Dim vSplit() As String = Split(ver, ".")
        Dim maxLen As Integer = UBound(vSplit)

        Dim duo As String
        Dim convStr As String = ""
        For i = 0 To 4
            Select Case i
                Case Is = 0
                    If i > maxLen Then
                        convStr += "00"
                    Else
                        duo = vSplit(i)
                        Select Case Len(duo)
                            Case Is = 0
                                convStr += "00"
                            Case Is = 1
                                convStr += "0" + duo
                            Case Is = 2
                                convStr += duo
                        End Select
                    End If
                Case 1, 2
                    If i > maxLen Then
                        convStr += "000"
                    Else
                        duo = vSplit(i)
                        Select Case Len(duo)
                            Case Is = 0
                                convStr += "000"
                            Case Is = 1
                                convStr += "00" + duo
                            Case Is = 2
                                convStr += "0" + duo
                            Case Is = 3
                                convStr += duo
                        End Select
                    End If
                Case 3, 4
                    If i > maxLen Then
                        convStr += "0"
                    Else
                        duo = vSplit(i)
                        Select Case Len(duo)
                            Case Is = 0
                                ' An empty fourth or fifth field adds "0" + "", which is a single
                                ' "0".
                                convStr += "0" + duo
                            Case Is = 1
                                convStr += duo
                        End Select
                    End If
            End Select
        Next

        Return Convert.ToInt64(convStr)
    End Function

    ''' <summary>
    ''' Maps old unprefixed map codes to their numbered codes; the methods above consult it only for
    ''' old client versions.
    ''' </summary>
    Public Property OldMapCodes As New Dictionary(Of String, String) From {
        {"airfield", "31_airfield"},
        {"asia", "51_asia"},
        {"campania", "03_campania"},
        {"caucasus", "37_caucasus"},
        {"cliff", "18_cliff"},
        {"crimea", "39_crimea"},
        {"desert", "28_desert"},
        {"el_hallouf", "29_el_hallouf"},
        {"ensk", "06_ensk"},
        {"erlenberg", "13_erlenberg"},
        {"fishing_bay", "36_fishing_bay"},
        {"fjord", "33_fjord"},
        {"hills", "10_hills"},
        {"himmelsdorf", "04_himmelsdorf"},
        {"karelia", "01_karelia"},
        {"komarin", "15_komarin"},
        {"lakeville", "07_lakeville"},
        {"malinovka", "02_malinovka"},
        {"mannerheim_line", "38_mannerheim_line"},
        {"monastery", "19_monastery"},
        {"munchen", "17_munchen"},
        {"murovanka", "11_murovanka"},
        {"north_america", "44_north_america"},
        {"prohorovka", "05_prohorovka"},
        {"redshire", "34_redshire"},
        {"ruinberg", "08_ruinberg"},
        {"siegfried_line", "14_siegfried_line"},
        {"slough", "22_slough"},
        {"steppes", "35_steppes"},
        {"westfeld", "23_westfeld"}
    }

    ''' <summary>
    ''' Two vehicle types get a typeCompDescr that depends on ThisReplay.ClientVersion.LongDigits,
    ''' switching at 90300000000000. Every other type is looked up through Cls_CompDescr.
    ''' </summary>
    Public Function Получить_typeCompDescr_по_коду_vehicleType(vehicleType As String) As String
        Dim cls As New Cls_CompDescr
        Dim res As String = ""
        Select Case vehicleType
            Case Is = "usa-T49"
                Select Case ThisReplay.ClientVersion.LongDigits
                    Case Is < 90300000000000 : res = "10529"
                    Case Else : res = "18209"
                End Select
            Case Is = "ussr-KV-1s"
                Select Case ThisReplay.ClientVersion.LongDigits
                    Case Is < 90300000000000 : res = "2817"
                    Case Else : res = "18689"
                End Select

            Case Else
                res = cls.Получить_typeCompDescr_по_коду_vehicleType(vehicleType)
        End Select
        Return res
    End Function

    ''' <summary>
    ''' Only the three listed codes are swapped for another code; any other value is returned as
    ''' passed.
    ''' </summary>
    Public Function Подменить_typeCompDescr_ДляСтаты_ЕслиНужно(typeCompDescr As String) As String

        Select Case typeCompDescr

            Case Is = "61185" 'AMX M4 1945 (USA Medium)
                typeCompDescr = "44545"
            Case Is = "14337" 'B1 (FRA Heavy)
                typeCompDescr = "21249"
            Case Is = "17153" '1 Tp Koruszy (POL Heavy)
                typeCompDescr = "21505"

        End Select

        Return typeCompDescr
    End Function

End Class
