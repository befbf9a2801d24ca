''' <summary>
''' The window of the interface's preferences; sds keeps its labels and pictures in
''' элементыИнтерфейса_UI_prefs_XML.
''' </summary>
Public Class frm_UI_prefs_XML
End Class
