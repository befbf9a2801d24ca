''' <summary>
''' The window of the interface's preferences; Mod_UI_prefs_XML keeps its labels and pictures in
''' элементыИнтерфейса_UI_prefs_XML.
''' </summary>
Public Class frm_UI_prefs_XML
End Class
