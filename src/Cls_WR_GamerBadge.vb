''' <summary>
''' Holds badge data in two string-keyed dictionaries: plain string tags, and a BadgePreferences
''' entry per key whose СтрокаОписания setter splits a pipe-delimited string into Название, Описание
''' and ЦветФона.
''' </summary>
Public Class Cls_WR_GamerBadge
	Public Property Tags As New Dictionary(Of String, String)
	Public Property Prefs As New Dictionary(Of String, BadgePreferences)

End Class
Public Class BadgePreferences
	Private _СтрокаОписания As String = ""
	Public Property Installed As Boolean = False
	Public Property Код As String = ""
	Public Property Название As String = ""
	Public Property Описание As String = ""
	Public Property БольшаяКартинка As String = ""
	Public Property Иконка As String = ""
	Public Property ЦветФона As String = ""
	Public Property СтрокаОписания As String
		Get
			Return _СтрокаОписания
		End Get
		Set(value As String)
			_СтрокаОписания = value
			' For example, "A|B" sets Название to "A" and Описание to "B" but leaves ЦветФона
			' unchanged. Any parts after the third are ignored.
			Dim ЧастиОписания() As String = Split(value, "|")
			If ЧастиОписания.Count > 0 Then Название = ЧастиОписания(0)
			If ЧастиОписания.Count > 1 Then Описание = ЧастиОписания(1)
			If ЧастиОписания.Count > 2 Then ЦветФона = ЧастиОписания(2)
		End Set
	End Property
End Class
