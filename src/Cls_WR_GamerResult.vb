''' <summary>
''' Holds one player's battle statistics as settable counters that start at zero, empty text or
''' empty collections, so a new instance is a valid blank record for callers to fill in. Each
''' instance creates its own lists and dictionaries, so two results share a collection only if a
''' caller assigns the same one to both. Точность is the only computed member and derives a
''' percentage from two of the counters.
''' </summary>
Public Class Cls_WR_GamerResult
    Public Property Выездов As Integer = 0
    Public Property Выстрелов As Integer = 0
    Public Property ЗаблокированоУрона As Integer = 0
    Public Property ЗаработаноКредитов As Integer = 0
    Public Property Засвечено As Integer = 0
    Public Property ЗастаненоПротивников As Integer = 0
    Public Property КритыКоличество As Integer = 0
    Public Property НанесеноСнайперскогоУрона As Integer = 0
    Public Property НанесеноУронаПоСоюзникам As Integer = 0
    Public Property НанесеноУрона As Integer = 0
    Public Property ПереданоУронаПоГусле As Integer = 0
    Public Property ПереданоУронаПоЗасвету As Integer = 0
    Public Property ПереданоУронаПоСтану As Integer = 0
    Public Property ПоврежденоПротивников As Integer = 0
    Public Property ПолученоЧистогоОпыта As Integer = 0
    Public Property ПолученоОчковЗахватаБазы As Integer = 0
    Public Property ПолученоПопаданийБезУрона As Integer = 0
    Public Property ПолученоПотенциальногоУрона As Integer = 0
    Public Property ПолученоПробитий As Integer = 0
    Public Property ПолученоПрямыхПопаданий As Integer = 0

    Public Property ПолученоУронаБезЗасвета As Integer = 0
    Public Property ПолученоУрона As Integer = 0
    Public Property ПричинаУничтожения As New List(Of Integer)
    Public Property ПробитийПоПротивникам As Integer = 0
    Public Property Пробитий As Integer = 0
    Public Property ПродолжительностьЖизниВБою As Integer = 0
    ''' <summary>
    ''' Nothing here keeps this text in step with the integer ПродолжительностьЖизниВБою, so whoever
    ''' sets one must also set the other.
    ''' </summary>
    Public Property ПродолжительностьЖизниВБоюСДвоеточием As String = ""
    Public Property ПродолжительностьСтанаПоПротивникам As Double = 0
    Public Property ПройденоКилометров As Double = 0
    Public Property ПротивниковПолучившихУрон As Integer = 0
    Public Property ПрямыхПопаданийВПротивника As Integer = 0
    Public Property НанесеноОскФугасныхПовреждений As Integer = 0
    Public Property ПолученоОскФугасныхПовреждений As Integer = 0
    Public Property Рейтинг_EFF As Integer = 0
    Public Property Рейтинг_WN8 As Integer = 0
    Public Property СбитоОчковЗахватаБазы As Integer = 0
    Public Property СколькоРазУничтожен As Integer = 0
    Public Property СлучаевНанесенияСтана As Integer = 0
    Public Property СуммарныйУрон As Integer = 0
    Public Property УбившиеЭтогоИгрока As New Dictionary(Of String, String)
    Public Property УбитыеЭтимИгроком As New Dictionary(Of String, String)
    Public Property УничтоженоСоюзников As Integer = 0
    Public Property Фрагов As Integer = 0
    Public Property ОсталосьЗдоровья As Integer = 0

    Public Property СписокЗасвеченных As New List(Of String)
    Public Property СписокУбитых As New List(Of String)
    Public Property СписокПолучившихУрон As New List(Of String)


    Public Function Точность() As Integer
        Dim Accuracy As Integer = 0
        ' Division is done in Double, and CInt rounds half to even: 7 hits from 9 shots gives
        ' 77.78, which becomes 78, and 1 from 8 gives 12.5, which becomes 12. The check on
        ' Выстрелов skips 0/0 (NaN), which CInt cannot convert. Nothing caps the result, so more
        ' hits than shots yields more than 100.
        If Выстрелов > 0 Then Accuracy = CInt((ПрямыхПопаданийВПротивника / Выстрелов) * 100)
        Return Accuracy
    End Function


End Class
