''' <summary>
''' The battle's map: its names, pictures, objects and the layers of routes drawn over it.
''' </summary>
Public Class Cls_WR_MapPreferences
    Public Property КодКарты As String = ""
    Public Property ИмяКартыКакВРеплее As String = ""
    Public Property РусскоеИмяКарты As String = ""
    Public Property ОписаниеКарты As String = ""
    Public Property ИзображениеКарты As String = ""
    Public Property ИзображениеStatsMap As String = ""
    Public Property ФайлИзображенияКарты As String = ""
    Public Property ФайлИзображенияСлоя As String = ""
    Public Property СтрокаОбъектов As String = ""
    Public Property СтрокаРазмеров As String = ""
    Public Property СлойМаршрутовДляГлавнойФормы As Bitmap
    Public Property СлойМаршрутовДляХроникиБоя As Bitmap
End Class
