''' <summary>
''' Holds one battle replay's summary (author, battle settings, vehicle, results) as mostly string
''' properties and converts it to and from a flat JSON object keyed by short codes. GetJson writes
''' every property as a quoted string under its code. SetFromJson reads such text back with a
''' character-by-character state machine whose handlers share one TempProperties instance. When a
''' top-level pair ends at a comma or closing brace, ЗаписатьЗначение maps the code back to its
''' property. Roll_DateTimeToInt turns the stored date text into a sortable number.
''' </summary>
Public Class Cls_Mini_OneReplay

    Public Property AuthorName As String = ""
    Public Property AuthorWgId As String = ""
    Public Property AuthorCluster As String = ""
    Public Property AuthorClan As String = ""
    Public Property AuthorInSquad As Integer = 0
    Public Property AuthorIsAlive As Integer = 0

    Public Property Roll_VersionWithoutBuild As String = ""
    Public Property Roll_VersionTwoDots As String = ""

    Public Property Roll_VersionOnlyBuild As String = ""
    Public Property Roll_Cluster As String = ""
    Public Property Roll_Level As String = ""
    Public Property Roll_GameMode As String = ""
    Public Property Roll_BattleType As String = ""
    Public Property Roll_BattleResult As String = ""
    Public Property Roll_BattleLen As String = ""
    ''' <summary>
    ''' This field is numeric, but GetJson still writes it in quotes and ЗаписатьЗначение converts
    ''' the text back.
    ''' </summary>
    Public Property Roll_BattleLenSec As Integer = 0
    Public Property Roll_BattleScore As String = ""
    Public Property Roll_Map As String = ""
    Public Property Roll_MapRu As String = ""
    Public Property Roll_Vehicle As String = ""
    Public Property Roll_VehicleName As String = ""
    Public Property Roll_VehicleType As String = ""
    Public Property Roll_VehicleLevel As String = ""
    Public Property Roll_VehicleNation As String = ""
    Public Property Roll_Server As String = ""
    Public Property Roll_DateTime As String = ""

    ''' <summary>
    ''' Packs Roll_DateTime into a 14-digit number of year, month, day, hour, minute and second, so
    ''' larger numbers mean later times; an empty string gives 0.
    ''' </summary>
    Public Function Roll_DateTimeToInt() As Long
        Dim Res As Long = 0
        If Roll_DateTime.Count > 0 Then
            ' Convert.ToDateTime parses with the current culture and throws FormatException if the
            ' text is not a date; the fourteen digits always fit in Int64.
            Res = Convert.ToInt64(Convert.ToDateTime(Roll_DateTime).ToString("yyyyMMddHHmmss"))
        End If
        Return Res
    End Function

    Public Property Roll_Ended As String = ""
    Public Property Roll_AllyClan As String = ""
    Public Property Roll_EnemyClan As String = ""
    Public Property ResultFrags As String = ""
    Public Property ResultDamage As String = ""
    Public Property ResultAssistTracks As String = ""
    Public Property ResultAssistRadio As String = ""
    Public Property ResultAssistStun As String = ""
    Public Property ResultAssistForMarks As String = ""
    Public Property ResultDamageBlock As String = ""
    Public Property ResultSpotted As String = ""
    Public Property ResultFullXp As String = ""
    Public Property ResultCleanXp As String = ""
    Public Property ResultCleanMoney As String = ""
    Public Property ResultCrystal As String = ""
    Public Property ResultGold As String = ""
    Public Property ResultAchievmentsCount As Integer = 0
    Public Property ResultAchievmentsWithYellowRibbon As String = ""
    Public Property ResultMarksOnGun As String = ""
    Public Property ResultMarksOfMastery As String = ""
    Public Property MiniKey As String = ""
    Public Property ResultItsWin As Integer = 0
    Public Property ResultCapturePoints As Integer = 0
    Public Property ResultDroppedCapturePoints As Integer = 0
    Public Property RollTypeCompDescr As Integer = 0
    Public Property ResultWN8 As Integer = 0
    Public Property ResultEfficiency As Integer = 0
    Public Property Roll_FromRandomMode As Boolean = False

    ''' <summary>
    ''' Builds the object by plain concatenation, and values are inserted exactly as stored. Every
    ''' value is wrapped in quotes, including the Integer and Boolean ones, so SetFromJson can read
    ''' the result back key by key.
    ''' </summary>
    Public Function GetJson() As String

        Dim Result As String = "{"
        Result += """MK"":""" & MiniKey & ""","
        Result += """AN"":""" & AuthorName & ""","
        Result += """AW"":""" & AuthorWgId & ""","
        Result += """AClu"":""" & AuthorCluster & ""","
        Result += """ACla"":""" & AuthorClan & ""","
        Result += """RoC"":""" & Roll_Cluster & ""","
        Result += """RoL"":""" & Roll_Level & ""","
        Result += """RoGM"":""" & Roll_GameMode & ""","
        Result += """RoBT"":""" & Roll_BattleType & ""","
        Result += """RoBR"":""" & Roll_BattleResult & ""","
        Result += """RoBL"":""" & Roll_BattleLen & ""","
        Result += """RoBLS"":""" & Roll_BattleLenSec & ""","
        Result += """RoBS"":""" & Roll_BattleScore & ""","
        Result += """RoM"":""" & Roll_Map & ""","
        Result += """RoMR"":""" & Roll_MapRu & ""","
        Result += """RoV"":""" & Roll_Vehicle & ""","
        Result += """RoVN"":""" & Roll_VehicleName & ""","
        Result += """RoVT"":""" & Roll_VehicleType & ""","
        Result += """RoVL"":""" & Roll_VehicleLevel & ""","
        Result += """RoVNa"":""" & Roll_VehicleNation & ""","
        Result += """RoS"":""" & Roll_Server & ""","
        Result += """RoDT"":""" & Roll_DateTime & ""","
        Result += """RoE"":""" & Roll_Ended & ""","
        Result += """ReF"":""" & ResultFrags & ""","
        Result += """ReD"":""" & ResultDamage & ""","
        Result += """ReAT"":""" & ResultAssistTracks & ""","
        Result += """ReAR"":""" & ResultAssistRadio & ""","
        Result += """ReAS"":""" & ResultAssistStun & ""","
        Result += """ReAFM"":""" & ResultAssistForMarks & ""","
        Result += """ReDB"":""" & ResultDamageBlock & ""","
        Result += """ReS"":""" & ResultSpotted & ""","
        Result += """ReFX"":""" & ResultFullXp & ""","
        Result += """ReCX"":""" & ResultCleanXp & ""","
        Result += """ReCM"":""" & ResultCleanMoney & ""","
        Result += """ReC"":""" & ResultCrystal & ""","
        Result += """ReG"":""" & ResultGold & ""","
        Result += """ReAC"":""" & ResultAchievmentsCount & ""","
        Result += """ReAWYR"":""" & ResultAchievmentsWithYellowRibbon & ""","
        Result += """ReMoG"":""" & ResultMarksOnGun & ""","
        Result += """ReMoM"":""" & ResultMarksOfMastery & ""","
        Result += """RoVWB"":""" & Roll_VersionWithoutBuild & ""","
        Result += """RoVTD"":""" & Roll_VersionTwoDots & ""","
        Result += """RoVOB"":""" & Roll_VersionOnlyBuild & ""","
        Result += """AIS"":""" & AuthorInSquad & ""","
        Result += """AIA"":""" & AuthorIsAlive & ""","
        Result += """RoAC"":""" & Roll_AllyClan & ""","
        Result += """RoEC"":""" & Roll_EnemyClan & ""","
        Result += """ReIW"":""" & ResultItsWin & ""","
        Result += """ReCP"":""" & ResultCapturePoints & ""","
        Result += """ReDCP"":""" & ResultDroppedCapturePoints & ""","
        Result += """RoTCD"":""" & RollTypeCompDescr & ""","
        Result += """ReWN8"":""" & ResultWN8 & ""","
        Result += """ReEFF"":""" & ResultEfficiency & ""","
        ' The last pair has no trailing comma; the Boolean concatenates as "True" or "False",
        ' which ЗаписатьЗначение converts back implicitly.
        Result += """RoFRM"":""" & Roll_FromRandomMode & """"

        Result += "}"
        Return Result

    End Function

    ''' <summary>
    ''' Feeds each character to one handler, and the state in Temp (nesting level, quote flag,
    ''' name-or-value mode, collected text) carries between calls, so characters must arrive in
    ''' order. A key that is missing or has an empty value leaves its property unchanged.
    ''' </summary>
    Public Sub SetFromJson(strJson As String)

        'Парсер сделан в лоб, без всяких рекурсий, собираем пока без значения cls, а просто
        'собираем ключ-значение, по завершению объекта, делаем его записью, если в массиве, или свойством,
        'если простой
        Dim Temp As New TempProperties()

        ' Iterating a String yields Chars, each converted to a one-character String for the Select
        ' Case comparisons.
        For Each s As String In strJson
            Select Case s
                'открытая фигурная скобка
                Case "{"
                    Анализировать_ОткрывающаяФигурнаяСкобка(Temp)
                    'закрытая фигурная скобка
                Case "}"
                    Анализировать_ЗакрывающаяФигурнаяСкобка(Temp)
                    'Кавычки
                Case Chr(34)
                    Анализировать_Кавычки(Temp)
                    'Анализируем значения
                Case ":"
                    Анализировать_Двоеточие(Temp)
                    'если это пробел, то
                Case " "
                    Анализировать_Пробел(Temp)
                    'запятая
                Case ","
                    Анализировать_Запятая(Temp)
                ' Letters, digits and unquoted values such as 5 or True go to whichever builder is
                ' active.
                Case Else
                    Анализировать_ДругойСимвол(Temp, s)
            End Select
        Next

    End Sub

    ''' <summary>
    ''' The first brace raises the level from -1 to 0 and starts the top-level object. A deeper
    ''' brace starts nested text that is kept verbatim as a value rather than parsed into
    ''' properties.
    ''' </summary>
    Private Sub Анализировать_ОткрывающаяФигурнаяСкобка(ByRef temp As TempProperties)
        'образуем новый объект

        If temp.открытоКвадратныхСкобок > 0 Then
            'Это простой словарь, мы его собираем как строку, а не собираем в свойства
            If Not temp.типОбъекта = Тип.Словарь Then
                ' Inside square brackets, a brace that is not already within a dictionary marks
                ' the text as a list of objects, and the level is left unchanged.
                temp.типОбъекта = Тип.ПеречислениеОбъектов
            Else
                temp.уровеньОбъекта += 1
            End If
            temp.значениеОбъекта.Append("{")
        Else
            ' The level starts at -1 in TempProperties, so only the outermost brace lands on 0.
            temp.уровеньОбъекта += 1
            If temp.уровеньОбъекта = 0 Then
                'Это объект. Создаем новое свойство объекта
                temp.чтоНабираем = Набираем.ИмяОбъекта
                temp.типОбъекта = Тип.Объект
            Else
                'это словарь
                temp.чтоНабираем = Набираем.ЗначениеОбъекта
                ' A brace at level 1 or deeper is kept, with everything up to its matching close,
                ' as the raw value of the current name.
                temp.типОбъекта = Тип.Словарь
                temp.значениеОбъекта.Append("{")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Outside quotes, a colon ends the name and switches to collecting the value. Inside quotes or
    ''' nested text it is kept as a literal character. At level 0, an unquoted colon in value mode
    ''' is dropped.
    ''' </summary>
    Private Sub Анализировать_Двоеточие(ByRef temp As TempProperties)
        If temp.чтоНабираем = Набираем.ИмяОбъекта Then
            If temp.кавычкиОткрыты Then
                temp.имяОбъекта.Append(":")
            Else
                temp.чтоНабираем = Набираем.ЗначениеОбъекта
            End If
        ElseIf temp.уровеньОбъекта = 0 AndAlso temp.чтоНабираем = Набираем.ЗначениеОбъекта AndAlso temp.кавычкиОткрыты Then
            ' Keeps colons inside a quoted top-level value, as in "12:30".
            temp.значениеОбъекта.Append(":")
        ElseIf temp.уровеньОбъекта > 0 Or temp.типОбъекта = Тип.ПеречислениеОбъектов Then
            temp.значениеОбъекта.Append(":")
        End If
    End Sub
    ''' <summary>
    ''' At level 0 quotes only toggle the flag and are not stored, so "MK":"abc" yields name MK and
    ''' value abc.
    ''' </summary>
    Private Sub Анализировать_Кавычки(ByRef temp As TempProperties)
        temp.кавычкиОткрыты = Not temp.кавычкиОткрыты
        ' A value that closes as "" resets the pair. For "AN":"" the name AN is cleared here, so
        ' the next comma finds both builders empty and AuthorName keeps its value.
        If temp.уровеньОбъекта = 0 AndAlso Not temp.кавычкиОткрыты AndAlso temp.чтоНабираем = Набираем.ЗначениеОбъекта AndAlso temp.значениеОбъекта.ToString = "" Then
            temp.Очистить()
        End If
        ' In nested or list text the quotes are kept, so the stored value stays JSON text.
        If temp.уровеньОбъекта > 0 Or temp.типОбъекта = Тип.ПеречислениеОбъектов Then
            temp.значениеОбъекта.Append(Chr(34))

        End If
    End Sub
    ''' <summary>
    ''' At level 0, spaces between tokens are skipped; only spaces inside quotes or nested text are
    ''' kept.
    ''' </summary>
    Private Sub Анализировать_Пробел(ByRef temp As TempProperties)
        If temp.уровеньОбъекта > 0 Or temp.типОбъекта = Тип.ПеречислениеОбъектов Then
            temp.значениеОбъекта.Append(" ")
        ElseIf temp.уровеньОбъекта = 0 And temp.кавычкиОткрыты Then
            If temp.чтоНабираем = Набираем.ИмяОбъекта Then
                temp.имяОбъекта.Append(" ")
            End If
            If temp.чтоНабираем = Набираем.ЗначениеОбъекта Then
                temp.значениеОбъекта.Append(" ")
            End If
        End If
    End Sub
    ''' <summary>
    ''' A closing brace at level 0 ends the last pair, which has no comma after it, so that pair is
    ''' written here. Deeper braces are copied into the nested text.
    ''' </summary>
    Private Sub Анализировать_ЗакрывающаяФигурнаяСкобка(ByRef temp As TempProperties)
        'если зашли скобки на основном уровне, то закрываем запись, в словарь, если на следующем уровне, то если уровень стал нулевой, закрывающая скобка уже была, то тоже пишем
        Select Case temp.уровеньОбъекта
            Case 0
                If temp.чтоНабираем = Набираем.ИмяОбъекта And temp.кавычкиОткрыты Then
                    temp.имяОбъекта.Append("}")
                Else
                    If temp.имяОбъекта.Length > 0 AndAlso temp.значениеОбъекта.Length > 0 Then
                        Select Case temp.типОбъекта
                            ' Only pairs of type Объект are applied to properties; text collected
                            ' as a dictionary or list is not written here.
                            Case Тип.Объект
                                ЗаписатьЗначение(temp.имяОбъекта.ToString(), temp.значениеОбъекта.ToString())
                                temp.Очистить()
                            Case Else
                        End Select
                    End If
                End If
            Case > 0
                temp.значениеОбъекта.Append("}")
        End Select
        ' Each closing brace lowers the level by one, so after the outer brace it returns to -1.
        ' Inside a list of objects the level was never raised, so it is not lowered.
        If Not temp.типОбъекта = Тип.ПеречислениеОбъектов Then
            temp.уровеньОбъекта -= 1
        End If

    End Sub
    ''' <summary>
    ''' At level 0, an unquoted comma completes a name-value pair; inside quotes or nested text it
    ''' is literal.
    ''' </summary>
    Private Sub Анализировать_Запятая(ByRef temp As TempProperties)
        'если началось новое свойство, то запятая разделяет
        'если запятая, то надо писать в текст
        Select Case temp.уровеньОбъекта
            Case 0
                If temp.чтоНабираем = Набираем.ИмяОбъекта AndAlso temp.кавычкиОткрыты Then
                    temp.имяОбъекта.Append(",")
                ElseIf temp.чтоНабираем = Набираем.ЗначениеОбъекта AndAlso temp.кавычкиОткрыты Then
                    temp.значениеОбъекта.Append(",")
                Else
                    ' Both builders must be non-empty, so a stray comma, or a pair already cleared
                    ' by an empty value, writes nothing.
                    If temp.имяОбъекта.Length > 0 AndAlso temp.значениеОбъекта.Length > 0 AndAlso Not temp.кавычкиОткрыты Then
                        Select Case temp.типОбъекта
                            Case Тип.Объект
                                ЗаписатьЗначение(temp.имяОбъекта.ToString(), temp.значениеОбъекта.ToString())
                                temp.Очистить()
                            Case Else
                        End Select
                    End If
                End If
            Case > 0
                temp.значениеОбъекта.Append(",")
        End Select
    End Sub
    ''' <summary>
    ''' Before the first brace the mode is "", so neither case matches and the character is dropped.
    ''' </summary>
    Private Sub Анализировать_ДругойСимвол(ByRef temp As TempProperties, s As String)
        Select Case temp.чтоНабираем
            Case Набираем.ЗначениеОбъекта
                temp.значениеОбъекта.Append(s)
            Case Набираем.ИмяОбъекта
                temp.имяОбъекта.Append(s)
        End Select

    End Sub
    ''' <summary>
    ''' Maps a short key back to its property, mirroring the codes written by GetJson; unknown keys
    ''' fall through and are ignored. Integer and Boolean properties get the text by implicit
    ''' conversion, which throws InvalidCastException when the text is not a number or Boolean.
    ''' </summary>
    Private Sub ЗаписатьЗначение(ключ As String, значение As String)
        Select Case ключ
            Case "MK"
                MiniKey = значение
            Case "AN"
                AuthorName = значение
            Case "AW"
                AuthorWgId = значение
            Case "AClu"
                AuthorCluster = значение
            Case "ACla"
                AuthorClan = значение
            Case "RoC"
                Roll_Cluster = значение
            Case "RoL"
                Roll_Level = значение
            Case "RoGM"
                Roll_GameMode = значение
            Case "RoBT"
                Roll_BattleType = значение
            Case "RoBR"
                Roll_BattleResult = значение
            Case "RoBL"
                Roll_BattleLen = значение
            Case "RoBLS"
                Roll_BattleLenSec = значение
            Case "RoBS"
                Roll_BattleScore = значение
            Case "RoM"
                Roll_Map = значение
            Case "RoMR"
                Roll_MapRu = значение
            Case "RoV"
                Roll_Vehicle = значение
            Case "RoVN"
                Roll_VehicleName = значение
            Case "RoVT"
                Roll_VehicleType = значение
            Case "RoVL"
                Roll_VehicleLevel = значение
            Case "RoVNa"
                Roll_VehicleNation = значение
            Case "RoS"
                Roll_Server = значение
            Case "RoDT"
                Roll_DateTime = значение
            Case "RoE"
                Roll_Ended = значение
            Case "ReF"
                ResultFrags = значение
            Case "ReD"
                ResultDamage = значение
            Case "ReAT"
                ResultAssistTracks = значение
            Case "ReAR"
                ResultAssistRadio = значение
            Case "ReAS"
                ResultAssistStun = значение
            Case "ReAFM"
                ResultAssistForMarks = значение
            Case "ReDB"
                ResultDamageBlock = значение
            Case "ReS"
                ResultSpotted = значение
            Case "ReFX"
                ResultFullXp = значение
            Case "ReCX"
                ResultCleanXp = значение
            Case "ReCM"
                ResultCleanMoney = значение
            Case "ReC"
                ResultCrystal = значение
            Case "ReG"
                ResultGold = значение
            Case "ReAC"
                ResultAchievmentsCount = значение
            Case "ReAWYR"
                ResultAchievmentsWithYellowRibbon = значение
            Case "ReMoG"
                ResultMarksOnGun = значение
            Case "ReMoM"
                ResultMarksOfMastery = значение
            Case "RoVWB"
                Roll_VersionWithoutBuild = значение
            Case "RoVTD"
                Roll_VersionTwoDots = значение
            Case "RoVOB"
                Roll_VersionOnlyBuild = значение
            Case "AIS"
                AuthorInSquad = значение
            Case "RoAC"
                Roll_AllyClan = значение
            Case "RoEC"
                Roll_EnemyClan = значение
            Case "ReIW"
                ResultItsWin = значение
            Case "ReCP"
                ResultCapturePoints = значение
            Case "ReDCP"
                ResultDroppedCapturePoints = значение
            Case "RoTCD"
                RollTypeCompDescr = значение
            Case "ReWN8"
                ResultWN8 = значение
            Case "ReEFF"
                ResultEfficiency = значение
            Case "RoFRM"
                ' Accepts the "True" or "False" text written by GetJson.
                Roll_FromRandomMode = значение
            Case "AIA"
                AuthorIsAlive = значение
        End Select
    End Sub


    ''' <summary>
    ''' Parser state shared by all handlers during one SetFromJson call.
    ''' </summary>
    Private Class TempProperties
        ''' <summary>
        ''' -1 means no brace has been seen yet, 0 is the top-level object, and higher values mean
        ''' nested text.
        ''' </summary>
        Public Property уровеньОбъекта As Integer = -1
        Public Property имяОбъекта As Text.StringBuilder = New Text.StringBuilder()
        Public Property значениеОбъекта As Text.StringBuilder = New Text.StringBuilder()
        ''' <summary>
        ''' Holds one of the Тип strings; handlers compare it by value.
        ''' </summary>
        Public Property типОбъекта As String = ""
        Public Property чтоНабираем As String = ""
        ''' <summary>
        ''' While this is above zero, an opening brace is treated as part of list or dictionary
        ''' text.
        ''' </summary>
        Public Property открытоКвадратныхСкобок As Integer = 0
        Public Property былоОткрытоКвадратныхСкобок As Integer = 0

        Public Property кавычкиОткрыты As Boolean = False
        ''' <summary>
        ''' Prepares for the next pair and leaves the level and quote flag untouched, so nesting
        ''' survives a reset in the middle of parsing.
        ''' </summary>
        Public Sub Очистить()
            имяОбъекта = New Text.StringBuilder()
            значениеОбъекта = New Text.StringBuilder()
            чтоНабираем = Набираем.ИмяОбъекта
            типОбъекта = Тип.Объект
        End Sub
    End Class
    ''' <summary>
    ''' String constants used like an enum for the collection mode, compared with string equality.
    ''' </summary>
    Private Structure Набираем
        Public Shared Property ИмяОбъекта As String = "имяОбъекта"
        Public Shared Property ЗначениеОбъекта As String = "значениеОбъекта"
    End Structure
    ''' <summary>
    ''' String constants naming what the current text is: a plain top-level pair, a nested
    ''' dictionary, or a list of objects.
    ''' </summary>
    Private Structure Тип
        Public Shared Property Объект As String = "Объект"
        Public Shared Property Словарь As String = "Словарь"
        Public Shared Property Перечисление As String = "Перечисление"
        Public Shared Property ПеречислениеОбъектов As String = "ПеречислениеОбъектов"
    End Structure
End Class
