Imports source.Mod_ОбщиеСтруктуры
Imports System.Text.RegularExpressions

Public Class Cls_WR_Gamer
    ''' <summary>
    ''' Raw key/value pairs read for the player. ЗаписатьИмяКлан and ЗаписатьРезультатыБоя read the
    ''' keys realName, name, clanAbbrev, isTeamKiller, isAlive_END and fakeName from Tags.
    ''' </summary>
    Public Property Achievments As New Dictionary(Of String, Cls_WR_AchievementInfo)
    Public Property AchievmentTags As New Dictionary(Of String, String)
    Public Property Badge As New Cls_WR_GamerBadge
    Public Property BattleID As String = ""

    ''' <summary>
    ''' The setter passes the value through ВставитьСпецСимволы, so the stored abbreviation has its
    ''' escapes already decoded, and Nothing is stored as an empty string.
    ''' </summary>
    Public Property ClanAbbrev As String
        Get
            Return _ClanAbbrev
        End Get
        Set(value As String)
            _ClanAbbrev = ВставитьСпецСимволы(value)

        End Set
    End Property

    ''' <summary>
    ''' Comma-separated list of the "index" tags of all vehicles, built in ЗаписатьРезультатыБоя. It
    ''' stays empty when no vehicle has that tag.
    ''' </summary>
    Public Property Indexes As String = ""
    ''' <summary>
    ''' Decoded in the setter like ClanAbbrev. ЗаписатьРезультатыБоя sets it before it compares the
    ''' fakeName tag against it.
    ''' </summary>
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = ВставитьСпецСимволы(value)

        End Set
    End Property

    ''' <summary>
    ''' Set only when the fakeName tag differs from Name. It is then stored with escapes decoded.
    ''' </summary>
    Public Property Name_fake As String
        Get
            Return _Name_fake
        End Get
        Set(value As String)
            _Name_fake = ВставитьСпецСимволы(value)
        End Set
    End Property

    ''' <summary>
    ''' Filled by ЗаписатьРезультатыБоя. Each field holds the sum of the same field over all
    ''' vehicles, except СуммарныйУрон, which ПосчитатьСуммарныйУрон computes.
    ''' </summary>
    Public Property Result As New Cls_WR_GamerResult

    Public Property Tags As New Dictionary(Of String, String)
    Public Property Team As String = ""
    Public Property Vehicles As New Dictionary(Of String, Cls_WR_GamerVehicle)

    ''' <summary>
    ''' Returns the first key in the dictionary's enumeration order, or an empty string when the
    ''' player has no vehicles, so it never throws on an empty dictionary.
    ''' </summary>
    Public Function FirstVehicleKey() As String
        Dim mm As String = ""

        If (Me.Vehicles.Keys.Count > 0) Then
            mm = Me.Vehicles.Keys(0)
        End If

        Return mm

    End Function

    ''' <summary>
    ''' Same logic and result as FirstVehicleKey.
    ''' </summary>
    Public Function GetVehiclesFirstKey() As String
        Dim mm As String = ""

        If (Me.Vehicles.Keys.Count > 0) Then
            mm = Me.Vehicles.Keys(0)
        End If

        Return mm

    End Function

    ''' <summary>
    ''' Counts the keys appended by ЗаписатьРезультатыБоя, so it is zero until that method has run.
    ''' </summary>
    Public Function ИспользованоМашин() As Integer
        Return UsedVehicles.Count
    End Function

    ''' <summary>
    ''' Joins each vehicle's short description with ", " and starts a new line after the 3rd, 6th
    ''' and 9th entries so long lists wrap. With four vehicles A to D the result is "A, B, C, " then
    ''' a line break, then "D". No separator follows the last entry.
    ''' </summary>
    Public Function ИнфоОМашинах()
        Dim результат As String = ""
        Dim номер As Integer = 0
        Dim всего As Integer = Vehicles.Count
        For Each ключ As String In Vehicles.Keys
            номер += 1
            результат &= Vehicles(ключ).Prefs.МашинаКратко
            If номер < всего Then результат &= ", "
            If номер = 3 Or номер = 6 Or номер = 9 Then результат &= ControlChars.NewLine
        Next
        Return результат
    End Function


    ''' <summary>
    ''' The order matters here. Name must be set first because the fakeName check compares against
    ''' it, and every vehicle must compute its own results in the loop before the totals below are
    ''' summed. Calling the method again appends the vehicle keys and index strings a second time.
    ''' </summary>
    Public Sub ЗаписатьРезультатыБоя()
        ЗаписатьИмяКлан()

        ' The tag value "1" maps to True. Any other value maps to False. When the tag is missing,
        ' the property keeps its current value.
        If Tags.ContainsKey("isTeamKiller") Then
            IsTeamKiller = If(Tags("isTeamKiller") = "1", 1, 0)
        End If
        ' Only the exact text "false" marks the player as dead. Any other value present counts as
        ' alive.
        If Tags.ContainsKey("isAlive_END") Then
            IsAlive = If(Tags("isAlive_END") = "false", 0, 1)
        End If


        ' The rank code is turned into a rank name only in the front-line mode. Client versions
        ' above the threshold number shift the codes by one: both 0 and 1 give the lowest rank,
        ' and 6 gives the highest. Older versions map 0 to 5 directly. A code outside these cases
        ' leaves ЗваниеЛинияФронта unchanged.
        If ThisReplay.Arena.RollPrefs.Событие = СписокРежимов.ЛинияФронта Then
            If ThisReplay.ClientVersion.LongDigits > 1070000000000000L Then
                Select Case ЗваниеЛинияФронта_playerRank
                    Case "0"
                        ЗваниеЛинияФронта = "рядовой"
                    Case "1"
                        ЗваниеЛинияФронта = "рядовой"
                    Case "2"
                        ЗваниеЛинияФронта = "сержант"
                    Case "3"
                        ЗваниеЛинияФронта = "лейтенант"
                    Case "4"
                        ЗваниеЛинияФронта = "капитан"
                    Case "5"
                        ЗваниеЛинияФронта = "майор"
                    Case "6"
                        ЗваниеЛинияФронта = "генерал"
                End Select
            Else
                Select Case ЗваниеЛинияФронта_playerRank
                    Case "0"
                        ЗваниеЛинияФронта = "рядовой"
                    Case "1"
                        ЗваниеЛинияФронта = "сержант"
                    Case "2"
                        ЗваниеЛинияФронта = "лейтенант"
                    Case "3"
                        ЗваниеЛинияФронта = "капитан"
                    Case "4"
                        ЗваниеЛинияФронта = "майор"
                    Case "5"
                        ЗваниеЛинияФронта = "генерал"
                End Select
            End If


            ' Turns the rank name into a description and the list and large picture file names.
            ' Both file names use the same digit, from 0 for the lowest rank to 5 for the highest.
            Select Case ЗваниеЛинияФронта
                Case "рядовой"
                    ЗваниеЛинияФронтаОписание = "Cохранил звание Рядовой"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank0.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank0.png"
                Case "сержант"
                    ЗваниеЛинияФронтаОписание = "Заслужил звание Сержант"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank1.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank1.png"
                Case "лейтенант"
                    ЗваниеЛинияФронтаОписание = "Заслужил звание Лейтенант"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank2.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank2.png"
                Case "капитан"
                    ЗваниеЛинияФронтаОписание = "Заслужил звание Капитан"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank3.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank3.png"
                Case "майор"
                    ЗваниеЛинияФронтаОписание = "Заслужил звание Майор"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank4.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank4.png"
                Case "генерал"
                    ЗваниеЛинияФронтаОписание = "Заслужил звание Генерал"
                    ФайлКартинкиЗванияЛФ = "list_fl_rank5.png"
                    ФайлБольшойКартинкиЗванияЛФ = "vehicle_fl_rank5.png"
            End Select
        End If

        ' Each vehicle key is recorded in UsedVehicles in dictionary order. The vehicle then
        ' computes its own Results, which the Получить_ sums below depend on.
        For Each vN As String In Me.Vehicles.Keys
            UsedVehicles.Add(vN)
            Me.Vehicles(vN).ЗаписатьРезультатыМашины()
            If Me.Vehicles(vN).Tags.ContainsKey("index") Then
                Dim indexStr As String = Me.Vehicles(vN).Tags("index")
                ' String.Count here is the character count, so the first index string is taken
                ' as-is and later ones are appended after ", ". Vehicles tagged "3" and then "7"
                ' give "3, 7".
                Dim c As Integer = Indexes.Count
                If (c = 0) Then
                    Indexes = indexStr
                ElseIf (c > 0) Then
                    Indexes = Indexes & ", " & indexStr
                End If
            End If

        Next
        ' A fake name equal to the real name is ignored, so АнонимныйНикВлючен is set only when a
        ' different display name was used.
        If Tags.ContainsKey("fakeName") Then
            If Tags("fakeName") <> Name Then
                Name_fake = Tags("fakeName")
                АнонимныйНикВлючен = True
            End If
        End If
        ' Each assignment below sums one per-vehicle field over all vehicles. The life-time value
        ' is stored twice, once as seconds and once as "m:ss" text.
        Me.Result.Выездов = Me.Получить_Выездов()
        Me.Result.Выстрелов = Me.Получить_Выстрелов()
        Me.Result.ЗаблокированоУрона = Me.Получить_ЗаблокированоУрона()
        Me.Result.ЗаработаноКредитов = Me.Получить_ЗаработаноКредитов()

        Me.Result.Засвечено = Me.Получить_Засвечено()
        Me.Result.ЗастаненоПротивников = Me.Получить_ЗастаненоПротивников()
        Me.Result.НанесеноСнайперскогоУрона = Me.Получить_НанесеноСнайперскогоУрона()
        Me.Result.НанесеноУронаПоСоюзникам = Me.Получить_НанесеноУронаПоСоюзникам()

        Me.Result.НанесеноУрона = Me.Получить_НанесеноУрона()

        Me.Result.ПереданоУронаПоГусле = Me.Получить_ПереданоУронаПоГусле()
        Me.Result.ПереданоУронаПоЗасвету = Me.Получить_ПереданоУронаПоЗасвету()
        Me.Result.ПереданоУронаПоСтану = Me.Получить_ПереданоУронаПоСтану()
        Me.Result.ПоврежденоПротивников = Me.Получить_ПоврежденоПротивников()
        Me.Result.ПолученоЧистогоОпыта = Me.Получить_ПолученоЧистогоОпыта()
        Me.Result.ПолученоОчковЗахватаБазы = Me.Получить_ПолученоОчковЗахватаБазы()
        Me.Result.ПолученоПопаданийБезУрона = Me.Получить_ПолученоПопаданийБезУрона()
        Me.Result.ПолученоПотенциальногоУрона = Me.Получить_ПолученоПотенциальногоУрона()
        Me.Result.ПолученоПробитий = Me.Получить_ПолученоПробитий()
        Me.Result.ПолученоПрямыхПопаданий = Me.Получить_ПолученоПрямыхПопаданий()
        Me.Result.ПолученоУронаБезЗасвета = Me.Получить_ПолученоУронаБезЗасвета()
        Me.Result.ПолученоУрона = Me.Получить_ПолученоУрона()
        Me.Result.ПробитийПоПротивникам = Me.Получить_ПробитийПоПротивникам()
        Me.Result.Пробитий = Me.Получить_Пробитий()
        Me.Result.ПродолжительностьЖизниВБою = Me.Получить_ПродолжительностьЖизниВБою()
        Me.Result.ПродолжительностьЖизниВБоюСДвоеточием = Me.Получить_ПродолжительностьЖизниВБоюСДвоеточием()
        Me.Result.ПродолжительностьСтанаПоПротивникам = Me.Получить_ПродолжительностьСтанаПоПротивникам()
        Me.Result.ПротивниковПолучившихУрон = Me.Получить_ПротивниковПолучившихУрон()

        Me.Result.ПрямыхПопаданийВПротивника = Me.Получить_ПрямыхПопаданийВПротивника()
        Me.Result.НанесеноОскФугасныхПовреждений = Me.Получить_НанесеноОскФугасныхПовреждений()
        Me.Result.ПолученоОскФугасныхПовреждений = Me.Получить_ПолученоОскФугасныхПовреждений()

        Me.Result.СбитоОчковЗахватаБазы = Me.Получить_СбитоОчковЗахватаБазы()
        Me.Result.СколькоРазУничтожен = Me.Получить_СколькоРазУничтожен()
        Me.Result.СлучаевНанесенияСтана = Me.Получить_СлучаевНанесенияСтана()

        Me.Result.УничтоженоСоюзников = Me.Получить_УничтоженоСоюзников()
        Me.Result.Фрагов = Me.Получить_Фрагов()

        Me.Result.ОсталосьЗдоровья = Me.Получить_ОсталосьЗдоровья()


        ПосчитатьСуммарныйУрон()

        ' A player with exactly one vehicle under key "0" whose tag dictionary is empty is marked
        ' as a bot. In every other case ЭтоБот keeps its value.
        If Vehicles.Count = 1 Then
            If Vehicles.ContainsKey("0") Then
                If Vehicles("0").Tags.Count = 0 Then
                    ЭтоБот = True
                Else

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Total damage is direct damage plus only the largest of the three assisted kinds, not their
    ''' sum. With direct 1500, track 400, spotting 900 and stun 200 it gives 1500 + 900 = 2400. On
    ''' ties the earlier kind is kept, which gives the same number.
    ''' </summary>
    Public Sub ПосчитатьСуммарныйУрон()
        Dim УронПоГусле As Integer = 0
        Dim УронПоЗасвету As Integer = 0
        Dim УронЗаСтанПротивников As Integer = 0
        Dim УронПрямой As Integer = 0

        For Each ключМашины As String In Vehicles.Keys
            УронПоГусле += Vehicles(ключМашины).Results.ПереданоУронаПоГусле
            УронПоЗасвету += Vehicles(ключМашины).Results.ПереданоУронаПоЗасвету
            УронЗаСтанПротивников += Vehicles(ключМашины).Results.ПереданоУронаПоСтану
            УронПрямой += Vehicles(ключМашины).Results.НанесеноУрона

        Next
        Dim МаксУронСодействия As Integer = УронПоГусле
        If УронПоЗасвету > МаксУронСодействия Then
            МаксУронСодействия = УронПоЗасвету
        End If
        If УронЗаСтанПротивников > МаксУронСодействия Then
            МаксУронСодействия = УронЗаСтанПротивников
        End If
        Me.Result.СуммарныйУрон = УронПрямой + МаксУронСодействия

    End Sub

    ''' <summary>
    ''' Each Получить_ function below follows this pattern: it starts at zero and adds one field of
    ''' every vehicle's Results, so an empty Vehicles gives 0. Integer sums overflow past
    ''' Integer.MaxValue with an exception.
    ''' </summary>
    Public Function Получить_ПолученоОчковЗахватаБазы() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоОчковЗахватаБазы
        Next
        Return результат
    End Function
    Public Function Получить_ЗаработаноКредитов() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ЗаработаноКредитов
        Next
        Return результат
    End Function


    Public Function Получить_ПереданоУронаПоЗасвету() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПереданоУронаПоЗасвету
        Next
        Return результат
    End Function
    Public Function Получить_ПереданоУронаПоСтану() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПереданоУронаПоСтану
        Next
        Return результат
    End Function
    ''' <summary>
    ''' Summed separately here for Result. ПосчитатьСуммарныйУрон keeps its own sums of the same
    ''' three assist fields.
    ''' </summary>
    Public Function Получить_ПереданоУронаПоГусле() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПереданоУронаПоГусле
        Next
        Return результат
    End Function

    Public Function Получить_ЗаблокированоУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ЗаблокированоУрона
        Next
        Return результат
    End Function
    Public Function Получить_ПоврежденоПротивников() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПоврежденоПротивников
        Next
        Return результат
    End Function
    Public Function Получить_ПолученоЧистогоОпыта() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоЧистогоОпыта
        Next
        Return результат
    End Function
    Public Function Получить_НанесеноУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.НанесеноУрона
        Next
        Return результат
    End Function
    Public Function Получить_ПолученоУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоУрона
        Next
        Return результат
    End Function


    Public Function Получить_ПолученоУронаБезЗасвета() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоУронаБезЗасвета
        Next
        Return результат
    End Function
    Public Function Получить_СколькоРазУничтожен() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.СколькоРазУничтожен
        Next
        Return результат
    End Function

    Public Function Получить_ПрямыхПопаданийВПротивника() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПрямыхПопаданийВПротивника
        Next
        Return результат
    End Function


    Public Function Получить_НанесеноОскФугасныхПовреждений() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.НанесеноОскФугасныхПовреждений
        Next
        Return результат
    End Function

    Public Function Получить_ПолученоОскФугасныхПовреждений() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоОскФугасныхПовреждений
        Next
        Return результат
    End Function


    Public Function Получить_ПолученоПрямыхПопаданий() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоПрямыхПопаданий
        Next
        Return результат
    End Function

    Public Function Получить_СбитоОчковЗахватаБазы() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.СбитоОчковЗахватаБазы
        Next
        Return результат
    End Function
    Public Function Получить_Фрагов() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.Фрагов
        Next
        Return результат
    End Function
    ''' <summary>
    ''' The health left by every vehicle is added together, so a player with several vehicles gets
    ''' their combined remainder.
    ''' </summary>
    Public Function Получить_ОсталосьЗдоровья() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ОсталосьЗдоровья
        Next
        Return результат
    End Function

    Public Function Получить_ПродолжительностьЖизниВБою() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПродолжительностьЖизниВБою
        Next
        Return результат
    End Function

    ''' <summary>
    ''' Uses the same sum as Получить_ПродолжительностьЖизниВБою, but returns it formatted by
    ''' ЧислоВМинутыСекунды.
    ''' </summary>
    Public Function Получить_ПродолжительностьЖизниВБоюСДвоеточием() As String
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПродолжительностьЖизниВБою
        Next
        Return ЧислоВМинутыСекунды(результат)
    End Function

    ''' <summary>
    ''' Integer division gives the minutes and the remainder gives the seconds, padded to two
    ''' digits. For 125 that is 2 and 5, so the text is "2:05". Minutes are not padded and can go
    ''' above 59, so 3725 gives "62:05".
    ''' </summary>
    Private Function ЧислоВМинутыСекунды(число As Integer) As String
        Dim мм As Integer = число \ 60
        Dim ss As Integer = число - мм * 60
        Dim добавитьНоль As String = ""
        If ss < 10 Then добавитьНоль = "0"

        Return мм & ":" & добавитьНоль & ss

    End Function

    Public Function Получить_ПолученоПопаданийБезУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоПопаданийБезУрона
        Next
        Return результат
    End Function
    Public Function Получить_ПробитийПоПротивникам() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПробитийПоПротивникам
        Next
        Return результат
    End Function
    Public Function Получить_Пробитий() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.Пробитий
        Next
        Return результат
    End Function
    Public Function Получить_ПолученоПробитий() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоПробитий
        Next
        Return результат
    End Function
    Public Function Получить_ПолученоПотенциальногоУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПолученоПотенциальногоУрона
        Next
        Return результат
    End Function
    Public Function Получить_Выездов() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.Выездов
        Next
        Return результат
    End Function
    Public Function Получить_Выстрелов() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.Выстрелов
        Next
        Return результат

    End Function
    Public Function Получить_НанесеноСнайперскогоУрона() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.НанесеноСнайперскогоУрона
        Next
        Return результат
    End Function
    Public Function Получить_Засвечено() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.Засвечено
        Next
        Return результат
    End Function

    ''' <summary>
    ''' The only total kept as Double, since the stun duration per vehicle may be fractional.
    ''' </summary>
    Public Function Получить_ПродолжительностьСтанаПоПротивникам() As Double
        Dim результат As Double = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПродолжительностьСтанаПоПротивникам
        Next
        Return результат
    End Function
    Public Function Получить_ЗастаненоПротивников() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ЗастаненоПротивников
        Next
        Return результат
    End Function
    ''' <summary>
    ''' Follows the same summing pattern. ЗаписатьРезультатыБоя does not call it, so Result gets no
    ''' crit count from this file.
    ''' </summary>
    Public Function Получить_КоличествоКритов() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.КоличествоКритов
        Next
        Return результат
    End Function

    Public Function Получить_СлучаевНанесенияСтана() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.СлучаевНанесенияСтана
        Next
        Return результат

    End Function

    Public Function Получить_НанесеноУронаПоСоюзникам() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.НанесеноУронаПоСоюзникам
        Next
        Return результат
    End Function
    Public Function Получить_УничтоженоСоюзников() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.УничтоженоСоюзников
        Next
        Return результат
    End Function
    Public Function Получить_ПротивниковПолучившихУрон() As Integer
        Dim результат As Integer = 0
        For Each ключМашины As String In Vehicles.Keys
            результат += Vehicles(ключМашины).Results.ПротивниковПолучившихУрон
        Next
        Return результат
    End Function

    ''' <summary>
    ''' Builds the right-hand summary text. The first block is the front-line rank description when
    ''' one was set, otherwise the one-line description of the first used vehicle, which needs
    ''' UsedVehicles to be non-empty. Each heading is then padded to its value by
    ''' НормализоватьТекст.
    ''' </summary>
    Public Function ПолучитьПравуюПанельДляФормыИтогов()


        ' The headings and the values below are matched by position. Both hold nine entries, so
        ' adding a row means adding to both lists at the same place.
        Dim заголовки() As String = {"Пройдено километров",
                                     "    Обнаружено машин противника",
                                     "    Повреждено противников",
                                     "    Передано урона по засвету",
                                     "    Передано урона по гуслям",
                                        "    Очки захвата базы",
                                        "    Очки защиты базы",
                                        "Уничтожено союзников",
                                        "Нанесено повреждений союзникам"}

        Dim result As New Text.StringBuilder

        If ЗваниеЛинияФронтаОписание.Count > 0 Then
            result.AppendLine(ЗваниеЛинияФронтаОписание + ControlChars.NewLine)
        Else
            result.AppendLine(Vehicles(UsedVehicles(0)).Prefs.ОМашинеОднаСтрока + ControlChars.NewLine)
        End If


        ' Adding the numbers to a List(Of String) converts each one to text, which
        ' НормализоватьТекст needs for its length count.
        Dim значения As New List(Of String) From {Me.Result.ПройденоКилометров,
                                                 Me.Result.Засвечено,
                                                 Me.Result.ПоврежденоПротивников,
                                                 Me.Result.ПереданоУронаПоЗасвету,
                                                 Me.Result.ПереданоУронаПоГусле,
                                                    Me.Result.ПолученоОчковЗахватаБазы,
                                                    Me.Result.СбитоОчковЗахватаБазы,
                                                    Me.Result.УничтоженоСоюзников,
                                                    Me.Result.НанесеноУронаПоСоюзникам}


        For i As Integer = 0 To значения.Count - 1
            result.AppendLine(НормализоватьТекст(заголовки(i), значения(i)))
        Next
        Return result.ToString + ControlChars.NewLine

    End Function

    ''' <summary>
    ''' Builds the left-hand summary text in the same way as the right panel, from eleven headings
    ''' and eleven Result values matched by position, without a heading block.
    ''' </summary>
    Public Function ПолучитьЛевуюПанельДляФормыИтогов()


        Dim заголовки() As String = {"Всего нанесено урона",
            "    С дистанции свыше 300 м",
            "    Выстрелов",
            "    Попаданий",
            "    Пробитий",
            "    Оск.-фуг. повреждений",
            "Урон, заблокированный бронёй",
            "    Получено попаданий",
            "    Получено пробитий",
            "    Получено оск.-фуг. повреждений",
            "    Без повреждений"}

        Dim result As New Text.StringBuilder

        Dim значения As New List(Of String) From {Me.Result.НанесеноУрона,
                                                  Me.Result.НанесеноСнайперскогоУрона,
                                                  Me.Result.Выстрелов,
                                                  Me.Result.ПрямыхПопаданийВПротивника,
                                                  Me.Result.Пробитий,
                                                  Me.Result.НанесеноОскФугасныхПовреждений,
                                                  Me.Result.ЗаблокированоУрона,
                                                  Me.Result.ПолученоПрямыхПопаданий,
                                                  Me.Result.ПолученоПробитий,
                                                  Me.Result.ПолученоОскФугасныхПовреждений,
                                                  Me.Result.ПолученоПопаданийБезУрона}
        For i As Integer = 0 To значения.Count - 1
            result.AppendLine(НормализоватьТекст(заголовки(i), значения(i)))
        Next
        Return result.ToString + ControlChars.NewLine

    End Function


    ''' <summary>
    ''' Pads a heading and value with dots so that every line is ДлинаСтроки plus 4 characters long:
    ''' two spaces, the dots, two spaces. "    Выстрелов" (13 chars) with "12" gets 40 - 2 - 13 = 25
    ''' dots, for 44 chars. When heading and value together exceed the length, the loop runs zero
    ''' times and only the four spaces separate them.
    ''' </summary>
    Private Function НормализоватьТекст(заголовок As String, значение As String, Optional ДлинаСтроки As Integer = 40) As String
        Dim точки As Integer = ДлинаСтроки - значение.Count - заголовок.Count
        Dim stroka As String = "  "
        For i As Integer = 1 To точки
            stroka = stroka & "."
        Next
        stroka = stroka & "  "
        Return заголовок & stroka & значение


    End Function

    Private Function ВставитьСпецСимволы(stroka As String) As String
        If stroka = Nothing Then Return ""
        Dim regex As New Regex("\\u....", RegexOptions.Singleline)
        Dim results As MatchCollection = regex.Matches(stroka)

        For i As Integer = 0 To results.Count - 1
            Dim str1 As String = Mid(results(i).Value, 3)
            Dim val As Integer = Long.Parse(str1, System.Globalization.NumberStyles.HexNumber)
            If val > 0 And val < &HFF0A Then
                Dim СпецСимвол As Char = ChrW(val)
                stroka = Replace(stroka, results(i).Value, СпецСимвол)
            End If

        Next
        Return stroka

    End Function
    Private _Name As String = ""
    Private _Name_fake As String = ""
    ''' <summary>
    ''' Labels of the left-panel rows followed by those of the right panel, 20 in all. The entry at
    ''' each position matches the key at the same position in MyInfoCode.
    ''' </summary>
    Friend MyInfo() As String =
                            {"Всего нанесено урона",
                                "    С дистанции свыше 300 м",
                                "    Выстрелов",
                                "    Попаданий",
                                "    Пробитий",
                                "    Оск.-фуг. повреждений",
                                "Урон, заблокированный бронёй",
                                "    Получено попаданий",
                                "    Получено пробитий",
                                "    Получено оск.-фуг. повреждений",
                                "    Без повреждений",
                                "Пройдено километров",
                                "    Обнаружено машин противника",
                                "    Повреждено противников",
                                "    Передано урона по засвету",
                                "    Передано урона по гуслям",
                                    "    Очки захвата базы",
                                    "    Очки защиты базы",
                                    "Уничтожено союзников",
                                    "Нанесено повреждений союзникам"}


    ''' <summary>
    ''' Stat keys matched by position with MyInfo. The row for distance travelled uses a Russian
    ''' key, unlike the others.
    ''' </summary>
    Friend MyInfoCode() As String =
                            {"damageDealt", 'Всего нанесено урона
                                "sniperDamageDealt", '"    С дистанции свыше 300 м",
                                "shots", '"    Выстрелов",
                                "directHits", '"    Попаданий",
                                "piercings", '"    Пробитий",
                                "explosionHits", '"    Оск.-фуг. повреждений",
                                "damageBlockedByArmor", '"Урон, заблокированный бронёй",
                                "directHitsReceived", '"    Получено попаданий",
                                "piercingsReceived", '    Получено пробитий
                                "explosionHitsReceived", '"    Получено оск.-фуг. повреждений",
                                "noDamageDirectHitsReceived", '    Без повреждений
                                "пройденокилометров", '"Пройдено километров",
                                "spotted", '"    Обнаружено машин противника"
                                "damaged", '    Повреждено противников
                                "damageAssistedRadio", 'Передано урона по засвету
                                "damageAssistedTrack", '    Передано урона по гуслям
                                 "capturePoints", '"    Очки захвата базы"
                                    "droppedCapturePoints", '    "    Очки защиты базы",
                                    "tkills", '"Уничтожено союзников",
                                    "tdamageDealt"} '"Нанесено повреждений союзникам"

    ''' <summary>
    ''' Prefixes "ally " or "enemy " by ЭтоСоюзник to the short description of the first used
    ''' vehicle. Like the right panel, it needs ЗаписатьРезультатыБоя to have filled UsedVehicles.
    ''' </summary>
    Public Function Get_VehicleName() As String
        Return If(Me.ЭтоСоюзник, "ally ", "enemy ") + Vehicles(UsedVehicles(0)).Prefs.ОМашинеКраткаяСтрока

    End Function

    ''' <summary>
    ''' Appends the clan in brackets only when one is set, so "Name" with clan "ABC" gives "Name
    ''' [ABC]", and a player with no clan gives just "Name".
    ''' </summary>
    Public Function Get_GamerName() As String
        If Me.ClanAbbrev.Count > 0 Then
            Return Me.Name + " " + "[" + Me.ClanAbbrev + "]"
        End If
        Return Me.Name

    End Function

    Private _ClanAbbrev As String = ""

    ''' <summary>
    ''' realName is preferred over name. When neither tag exists, Name keeps its earlier value. Both
    ''' values go through the decoding setters.
    ''' </summary>
    Public Sub ЗаписатьИмяКлан()
        If Me.Tags.ContainsKey("realName") Then
            Me.Name = Me.Tags("realName")
        Else
            If Me.Tags.ContainsKey("name") Then
                Me.Name = Me.Tags("name")

            End If
        End If

        If Me.Tags.ContainsKey("clanAbbrev") Then
            Me.ClanAbbrev = Me.Tags("clanAbbrev")
        End If

    End Sub
    Public Property VehicleType As String = ""
    Public Property WebResourses As New Cls_WR_GamerWeb
    Public Property WG_ID As String = ""
    Public Property АнонимныйНикВлючен As Boolean = False
    Public Property ЗваниеЛинияФронтаОписание As String = ""
    Public Property ЗваниеЛинияФронта As String = ""
    Public Property ЗваниеЛинияФронта_playerRank As String = ""
    Public Property КартинкаВзвода As String = ""

    ''' <summary>
    ''' Position of the player within the team, 0 by default. Nothing in this file sets it.
    ''' </summary>
    Public Property ПозицияВкоманде As Integer = 0

    Public Property Стартовый_index As String = "0"
    Public Property ТекущийРанг As String = ""

    Public Property ТекущийРанговыйШеврон As String = ""
    ''' <summary>
    ''' Set only by the single-untagged-vehicle check in ЗаписатьРезультатыБоя, and never reset to
    ''' False there.
    ''' </summary>
    Public Property ЭтоБот As Boolean = False
    Public Property ЭтоНаблюдатель As Boolean = False
    Public Property ЭтоСоюзник As Boolean = False
    ''' <summary>
    ''' Filled from the tags in ЗаписатьРезультатыБоя, where the 1 or 0 result converts to True or
    ''' False.
    ''' </summary>
    Public Property IsTeamKiller As Boolean = False
    Public Property IsAlive As Boolean = False
    ''' <summary>
    ''' Vehicle keys in the order ЗаписатьРезультатыБоя met them. Index 0 is the vehicle used by the
    ''' panels and Get_VehicleName.
    ''' </summary>
    Public Property UsedVehicles As New List(Of String)
    ''' <summary>
    ''' File names picked from the front-line rank. They stay empty outside that mode or when the
    ''' rank code is not recognised.
    ''' </summary>
    Public Property ФайлКартинкиЗванияЛФ As String = ""
    Public Property ФайлБольшойКартинкиЗванияЛФ As String = ""

End Class
