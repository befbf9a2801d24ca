''' <summary>
''' One vehicle's results in the battle, read from its tags.
''' </summary>
Public Class Cls_WR_VehicleResults
    ''' <summary>
    ''' Every number starts at 0 and both strings start at "". A vehicle whose tags lack a value
    ''' therefore reads as zero or empty, never Nothing.
    ''' </summary>
    Public Property Выездов As Integer
    Public Property Выстрелов As Integer
    Public Property ЗаблокированоУрона As Integer
    Public Property ЗаработаноКредитов As Integer
    Public Property Засвечено As Integer
    Public Property ЗастаненоПротивников As Integer
    Public Property КоличествоКритов As Integer
    Public Property МаксимальноеЗдоровье As Integer
    Public Property НанесеноОскФугасныхПовреждений As Integer
    Public Property НанесеноСнайперскогоУрона As Integer
    Public Property НанесеноУрона As Integer
    Public Property НанесеноУронаПоСоюзникам As Integer
    Public Property ОсталосьЗдоровья As Integer
    Public Property ПереданоУронаПоГусле As Integer
    Public Property ПереданоУронаПоЗасвету As Integer
    Public Property ПереданоУронаПоСтану As Integer
    Public Property ПоврежденоПротивников As Integer
    Public Property ПолученоОскФугасныхПовреждений As Integer
    Public Property ПолученоОчковЗахватаБазы As Integer
    Public Property ПолученоПопаданийБезУрона As Integer
    Public Property ПолученоПотенциальногоУрона As Integer
    Public Property ПолученоПробитий As Integer
    Public Property ПолученоПрямыхПопаданий As Integer
    Public Property ПолученоУрона As Integer
    Public Property ПолученоУронаБезЗасвета As Integer
    Public Property ПолученоЧистогоОпыта As Integer
    ''' <summary>
    ''' The reason is kept both as a raw number and as text in the next property. Nothing here keeps
    ''' the two in step, so whoever sets one must also set the other.
    ''' </summary>
    Public Property ПричинаУничтожения As Integer
    Public Property ПричинаУничтоженияСтрокой As String = ""
    Public Property Пробитий As Integer
    Public Property ПробитийПоПротивникам As Integer
    Public Property ПродолжительностьЖизниВБою As Integer
    ''' <summary>
    ''' This and ПройденоКилометров are Double, so they can hold fractions. The other numeric
    ''' results are whole Integers.
    ''' </summary>
    Public Property ПродолжительностьСтанаПоПротивникам As Double
    Public Property ПройденоКилометров As Double
    Public Property ПротивниковПолучившихУрон As Integer
    Public Property ПрямыхПопаданийВПротивника As Integer
    Public Property СбитоОчковЗахватаБазы As Integer
    Public Property СколькоРазУничтожен As Integer
    Public Property СлучаевНанесенияСтана As Integer
    Public Property УничтоженоСоюзников As Integer
    ''' <summary>
    ''' This is stored as a string that defaults to "", so an empty value cannot be told apart from
    ''' a tag that was never read.
    ''' </summary>
    Public Property УничтожившийИгрок As String = ""
    Public Property Фрагов As Integer
End Class
