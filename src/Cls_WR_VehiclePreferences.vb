' Holds descriptive data about one vehicle and turns it into several display strings. Data usually
' arrives through СтрокаОписания, whose setter splits an "@"-separated record and passes each part
' to the other property setters. Several setters derive extra state: СтранаМашины also fills
' НацияМашины, ТипТехники fills ТипТехникиЦифрой, and ДоступностьТехники reads ТипТехники, so type
' must be set before availability. Every ОМашине function first checks for an empty VehicleID and
' for the "ussr-Observer" id, returning fixed text instead of a formatted description.
Option Explicit On
Option Strict On
Option Compare Binary
Public Class Cls_WR_VehiclePreferences

    Private _СтранаМашины As String = ""
    Private _СтрокаОписания As String = ""
    Private _ТипТехники As String = ""
    Private _ДоступностьТехники As String = ""

    Public Property VehicleID As String = ""
    Public Property Машина As String = ""
    Public Property МашинаКратко As String = ""
    Public Property НацияМашины As String = ""

    Public Property СтранаМашины As String

        Get
            Return _СтранаМашины
        End Get
        Set(value As String)
            НацияМашины = LCase(value)
            ' The raw value is lowercased before matching, so "USA" and "usa" both give "США",
            ' while НацияМашины keeps the lowercase form.
            Dim tmp As String = НацияМашины
            Select Case tmp
                Case "china"
                    _СтранаМашины = "Китай"
                    Exit Select
                Case "czech"
                    _СтранаМашины = "Чехия"
                    Exit Select
                Case "france"
                    _СтранаМашины = "Франция"
                    Exit Select
                Case "germany"
                    _СтранаМашины = "Германия"
                    Exit Select
                Case "italy"
                    _СтранаМашины = "Италия"
                    Exit Select
                Case "japan"
                    _СтранаМашины = "Япония"
                    Exit Select
                Case "poland"
                    _СтранаМашины = "Польша"
                    Exit Select
                Case "sweden"
                    _СтранаМашины = "Швеция"
                    Exit Select
                Case "uk"
                    _СтранаМашины = "Британия"
                    Exit Select
                Case "usa"
                    _СтранаМашины = "США"
                    Exit Select
                Case "ussr"
                    _СтранаМашины = "СССР"
                    Exit Select
                ' An unrecognised value such as "Other" is stored with its original casing, while
                ' НацияМашины still receives "other".
                Case Else
                    _СтранаМашины = value
                    Exit Select
            End Select
        End Set
    End Property

    '        ПольскаяСРразмер75ятError4Бис
    '        Match07 / 28 / 2020 20:08:47.057 Game version: ''. Replay version: '0.9.19.1.0 #1049'.
    '        06 / 20 / 2021 00:08:47.059 Error: in 'PolskaStar'. Detail: 'Tag [PL95Error4Bis] is not found'.

    Public Function ОМашинеОднаСтрока() As String
        ' Count here is the LINQ character count, so only an empty VehicleID takes this branch; a
        ' fresh instance has "" and returns the fallback text.
        If VehicleID.Count = 0 Then Return "Неизвестный танк!"
        If VehicleID = "ussr-Observer" Then Return "Наблюдатель"
        ' With Машина "T-34", availability "Исследуемый", type "СТ", level "5" and country "СССР",
        ' this gives "T-34(Исследуемый СТ 5-го лвл, СССР)", with no space before the bracket.
        Return Машина & "(" & _ДоступностьТехники & " " & _ТипТехники & " " & УровеньМашины & "-го лвл, " & _СтранаМашины & ")"
    End Function
    Public Function ОМашинеКраткаяСтрока() As String
        If VehicleID.Count = 0 Then Return "Неизвестный танк!"
        If VehicleID = "ussr-Observer" Then Return "Наблюдатель"
        ' For the same vehicle with МашинаКратко "T-34", this gives "T-34 СТ5 СССР", with the type
        ' and level joined.
        Return String.Format("{0} {1}{2} {3}", МашинаКратко, _ТипТехники, УровеньМашины, _СтранаМашины)
    End Function

    Public Function ОМашинеОднаСтрокаДляПути() As String
        If VehicleID.Count = 0 Then Return "Неизвестный танк!"
        If VehicleID = "ussr-Observer" Then Return "Наблюдатель"
        ' Asterisks are removed and \ ? / : ; become "-", so "A/B:C*" turns into "A-B-C" before
        ' the bracketed details are appended with a leading space.
        Dim tmp As String = Replace(Машина, "*", "")
        tmp = Replace(tmp, "\", "-")
        tmp = Replace(tmp, "?", "-")
        tmp = Replace(tmp, "/", "-")
        tmp = Replace(tmp, ":", "-")
        tmp = Replace(tmp, ";", "-")
        Return tmp & " (" & _ДоступностьТехники & " " & _ТипТехники & " " & УровеньМашины & "-го лвл, " & _СтранаМашины & ")"
    End Function

    Public Function ОМашинеТолькоТипУровень() As String
        If VehicleID.Count = 0 Then Return "Неизвестный танк!"
        If VehicleID = "ussr-Observer" Then Return "Наблюдатель"
        ' A one-character level gets a double underscore, so "СТ" with "5" gives "СТ__5" and with
        ' "10" gives "СТ_10". Both results then have the same length.
        Return _ТипТехники & If(УровеньМашины.Count = 1, "__", "_") & УровеньМашины
    End Function

    Public Function ОМашинеДвеСтрокиМассив() As String()
        ' The fallback results are one-element arrays, while normal results have two elements, so
        ' callers must check the length before reading index 1.
        If VehicleID.Count = 0 Then Return {"Неизвестный танк!"}
        If VehicleID = "ussr-Observer" Then Return {"Наблюдатель"}
        Return {Машина, "(" & _ДоступностьТехники & " " & _ТипТехники & " " & УровеньМашины & "-го лвл, " & _СтранаМашины & ")"}
    End Function

    Public Function ОМашинеБезДоступностиДвеСтрокиМассив() As String()
        If VehicleID.Count = 0 Then Return {"Неизвестный танк!"}
        If VehicleID = "ussr-Observer" Then Return {"Наблюдатель"}
        Return {Машина, "(" & _ТипТехники & " " & УровеньМашины & "-го лвл, " & _СтранаМашины & ")"}
    End Function

    Public Function ОМашинеДвеСтроки() As String
        If VehicleID.Count = 0 Then Return "Неизвестный танк!"
        If VehicleID = "ussr-Observer" Then Return "Наблюдатель"
        Return Машина & vbCrLf & "(" & _ДоступностьТехники & " " & _ТипТехники & " " & УровеньМашины & "-го лвл, " & _СтранаМашины & ")"
    End Function

    Public Property СтрокаОписания As String
        Get
            Return _СтрокаОписания
        End Get
        Set(value As String)
            _СтрокаОписания = value
            ' The raw string is stored first, so a malformed record still shows up in the getter.
            ' Only exactly six "@" parts update the other fields; any other count leaves them
            ' unchanged.
            Dim tmp() As String = Split(_СтрокаОписания, "@")
            If tmp.Count <> 6 Then
                Exit Property
            End If
            СтранаМашины = tmp(0)
            ТипТехники = tmp(1)
            ДоступностьТехники = tmp(2)
            УровеньМашины = tmp(3)
            Машина = tmp(4)
            МашинаКратко = tmp(5)
        End Set
    End Property

    Public Property ТипТехники As String

        Get
            Return _ТипТехники
        End Get
        Set(value As String)
            _ТипТехники = value
            ' A value outside the five listed ones leaves ТипТехникиЦифрой at its previous value
            ' rather than resetting it.
            Select Case value
                Case "ТТ"
                    ТипТехникиЦифрой = "1"
                Case "СТ"
                    ТипТехникиЦифрой = "2"
                Case "ПТ"
                    ТипТехникиЦифрой = "3"
                Case "САУ"
                    ТипТехникиЦифрой = "4"
                Case "ЛТ"
                    ТипТехникиЦифрой = "5"
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Written only by the ТипТехники setter and starts empty.
    ''' </summary>
    Public Property ТипТехникиЦифрой As String = ""

    Public Property ДоступностьТехники As String

        Get
            Return _ДоступностьТехники
        End Get
        Set(value As String)
            _ДоступностьТехники = value


            Dim добавлятьТекст As Boolean = False
            ' Reads the current type, so setting availability before type applies the previous
            ' type's rule. For example, "Арендный" becomes "Арендная" only when the type is
            ' already "САУ" or "ПТ".
            If ТипТехники = "САУ" Or ТипТехники = "ПТ" Then добавлятьТекст = True

            Select Case _ДоступностьТехники
                Case "Исследуемый"
                    If добавлятьТекст Then _ДоступностьТехники = "Исследуемая"
                Case "Арендный"
                    If добавлятьТекст Then _ДоступностьТехники = "Арендная"

                Case "Премиумный"
                    If добавлятьТекст Then _ДоступностьТехники = "Премиумная"
                ' Only this exact spelling, with a trailing apostrophe, matches, and the value is
                ' kept as given for every type.
                Case "Премиум'"
                    ' Это не все премиумные, а только начальные.

                Case "Секретный"
                    If добавлятьТекст Then _ДоступностьТехники = "Секретная"
                Case "Наградной"
                    If добавлятьТекст Then _ДоступностьТехники = "Наградная"
                Case "Коллекционный"
                    If добавлятьТекст Then _ДоступностьТехники = "Коллекционная"
                ' Any other availability text is stored unchanged.
                Case Else
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Kept as text because it is concatenated directly into the outputs and its character count
    ''' controls the padding in ОМашинеТолькоТипУровень.
    ''' </summary>
    Public Property УровеньМашины As String = ""
    Public Property ФайлИконкиМашины As String = ""
    Public Property ФайлBigИконкиМашины As String = ""
    Public Property ФайлКонтурИконкиМашины As String = ""

End Class
