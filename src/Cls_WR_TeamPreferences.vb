''' <summary>
''' Holds team settings as plain properties; text starts empty, lists start empty, hit points zero.
''' </summary>
Public Class Cls_WR_TeamPreferences
    Public Property Задача As String = ""
    Public Property КодБлогера As String = ""
    Public Property Страна As New List(Of String)
    Public Property КоличествоХитПойнтов As Integer
    Public Property ИгрокиЭтойКоманды As New List(Of String)
End Class
