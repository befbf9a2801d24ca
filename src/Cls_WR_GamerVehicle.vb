Imports System.Text

''' <summary>
''' Turns one vehicle's battle tags (string name to text value) into typed result fields, then
''' formats those fields as two dot-padded text panels. ЗаписатьРезультатыМашины runs each Получить_
''' reader, most of which go through ПолучитьЧисло, and stores the values in Results. The panel
''' functions read only Results, so they show current figures only after that call has run.
''' ПосчитатьКоличествоКритов adds the crit counts from Opponents into Results, and Prefs supplies
''' the summary line at the top of the right panel.
''' </summary>
Public Class Cls_WR_GamerVehicle
	''' <summary>
	''' Values are text and are parsed on every read. Text with a dot is read as a decimal; other
	''' text must be a plain integer, or Convert.ToInt32 throws FormatException.
	''' </summary>
	Public Property Tags As New Dictionary(Of String, String)
	''' <summary>
	''' Only ОМашинеОднаСтрока is read from Prefs, as the first line of the right panel.
	''' </summary>
	Public Property Prefs As New Cls_WR_VehiclePreferences
	''' <summary>
	''' Only КритыКоличество is read from each opponent here, in ПосчитатьКоличествоКритов.
	''' </summary>
	Public Property Opponents As New Dictionary(Of String, Cls_WR_Opponent)
	Public Property Results As New Cls_WR_VehicleResults
	''' <summary>
	''' With no tags, Results keeps its previous values instead of being zeroed.
	''' </summary>
	Public Sub ЗаписатьРезультатыМашины()
		' A dictionary that holds only unrelated keys passes this check, so every numeric field is
		' then overwritten with 0 and the killer ID with the text "0".
		If Tags.Count = 0 Then Return
		' Every numeric tag missing from Tags is stored as 0.
		Results.Выездов = Получить_Выездов()
		Results.Выстрелов = Получить_Выстрелов()
		Results.ЗаблокированоУрона = Получить_ЗаблокированоУрона()
		Results.ЗаработаноКредитов = Получить_ЗаработаноКредитов()
		Results.Засвечено = Получить_Засвечено()
		Results.ЗастаненоПротивников = Получить_ЗастаненоПротивников()
		Results.МаксимальноеЗдоровье = Получить_МаксимальноеЗдоровье()
		Results.ОсталосьЗдоровья = Получить_ОсталосьЗдоровья()
		Results.НанесеноСнайперскогоУрона = Получить_НанесеноСнайперскогоУрона()
		Results.НанесеноУронаПоСоюзникам = Получить_НанесеноУронаПоСоюзникам()
		Results.НанесеноУрона = Получить_НанесеноУрона()
		Results.ПереданоУронаПоГусле = Получить_ПереданоУронаПоГусле()
		Results.ПереданоУронаПоЗасвету = Получить_ПереданоУронаПоЗасвету()
		Results.ПереданоУронаПоСтану = Получить_ПереданоУронаПоСтану()
		Results.ПоврежденоПротивников = Получить_ПоврежденоПротивников()
		Results.ПолученоОчковЗахватаБазы = Получить_ПолученоОчковЗахватаБазы()
		Results.ПолученоПопаданийБезУрона = Получить_ПолученоПопаданийБезУрона()
		Results.ПолученоПотенциальногоУрона = Получить_ПолученоПотенциальногоУрона()
		Results.ПолученоПробитий = Получить_ПолученоПробитий()
		Results.ПолученоПрямыхПопаданий = Получить_ПолученоПрямыхПопаданий()
		Results.ПолученоЧистогоОпыта = Получить_ПолученоЧистогоОпыта()
		Results.ПолученоУронаБезЗасвета = Получить_ПолученоУронаБезЗасвета()
		Results.ПолученоУрона = Получить_ПолученоУрона()
		Results.ПричинаУничтожения = Получить_ПричинаУничтожения()
		' Must run after ПричинаУничтожения is filled, since it reads that field.
		Results.ПричинаУничтоженияСтрокой = ИнтерпретироватьТег_deathReason(Results.ПричинаУничтожения)
		Results.ПробитийПоПротивникам = Получить_ПробитийПоПротивникам()
		Results.Пробитий = Получить_Пробитий()
		Results.ПродолжительностьЖизниВБою = Получить_ПродолжительностьЖизниВБою()
		Results.ПродолжительностьСтанаПоПротивникам = Получить_ПродолжительностьСтанаПоПротивникам()
		' This field and the stun duration are Doubles kept to one decimal; every other numeric
		' field is an Integer.
		Results.ПройденоКилометров = Получить_ПройденоКилометров()
		Results.ПротивниковПолучившихУрон = Получить_ПротивниковПолучившихУрон()
		Results.ПрямыхПопаданийВПротивника = Получить_ПрямыхПопаданийВПротивника()
		Results.СбитоОчковЗахватаБазы = Получить_СбитоОчковЗахватаБазы()
		Results.СколькоРазУничтожен = Получить_СколькоРазУничтожен()
		Results.СлучаевНанесенияСтана = Получить_СлучаевНанесенияСтана()
		Results.УничтоженоСоюзников = Получить_УничтоженоСоюзников()
		' This is the one text field here. A missing killerID gives the text "0", not an empty
		' string.
		Results.УничтожившийИгрок = Получить_УничтожившийИгрок()
		Results.Фрагов = Получить_Фрагов()
		Results.НанесеноОскФугасныхПовреждений = Получить_НанесеноОскФугасныхПовреждений()
		Results.ПолученоОскФугасныхПовреждений = Получить_ПолученоОскФугасныхПовреждений()
	End Sub
	''' <summary>
	''' The string Case labels are compared numerically with the integer code, so "-1" matches -1.
	''' </summary>
	Private Function ИнтерпретироватьТег_deathReason(ByVal deathReason As Integer) As String
		' Codes -1 to 5 have their own text and any other code gets the generic one. A missing tag
		' reads as 0, giving the shot text.
		Select Case deathReason
			Case "-1" : Return ("машина уцелела")
			Case "0" : Return ("уничтожен выстрелом")
			Case "1" : Return ("машина сгорела")
			Case "2" : Return ("уничтожен тараном")
			Case "3" : Return ("машина разбилась")
			Case "4" : Return ("destroyed by a death zone")
			Case "5" : Return ("машина затоплена")
			Case Else : Return ("машина уничтожена")
		End Select
	End Function
	''' <summary>
	''' Adds onto the current total without resetting it, so each call adds every opponent's count
	''' again.
	''' </summary>
	Public Sub ПосчитатьКоличествоКритов()
		' Each key is looked up again to get its opponent. With an empty Opponents the total stays
		' the same. Two opponents with 3 and 2 crits add 5, and a second call adds another 5,
		' giving 10.
		For Each танк_цель In Opponents.Keys
			Results.КоличествоКритов += Opponents(танк_цель).КритыКоличество
		Next
	End Sub
	Private Function Получить_ПройденоКилометров() As Double
		If Tags.ContainsKey("mileage") = False Then Return 0
		' Unlike ПолучитьЧисло, this takes no decimal path, so a mileage value such as "12.5"
		' throws FormatException.
		Dim mileage As Integer = Convert.ToInt32(Tags("mileage"))
		' Divided by 1000 and kept to one decimal, so 12345 becomes 12.3.
		Dim ПройденоКилометров As Double = Math.Round(mileage / 1000, 1)
		Return ПройденоКилометров
	End Function
	''' <summary>
	''' The public readers can be called on their own. They read Tags on every call and store
	''' nothing, so their result can differ from Results if Tags has changed since.
	''' </summary>
	Public Function Получить_ПолученоОчковЗахватаБазы() As Integer
		Return ПолучитьЧисло("capturePoints")
	End Function
	Public Function Получить_ЗаработаноКредитов() As Integer
		Return ПолучитьЧисло("credits")
	End Function
	Public Function Получить_ПереданоУронаПоЗасвету() As Integer
		Return ПолучитьЧисло("damageAssistedRadio")
	End Function
	Public Function Получить_ПереданоУронаПоСтану() As Integer
		Return ПолучитьЧисло("damageAssistedStun")
	End Function
	Public Function Получить_ПереданоУронаПоГусле() As Integer
		Return ПолучитьЧисло("damageAssistedTrack")
	End Function
	Public Function Получить_ЗаблокированоУрона() As Integer
		Return ПолучитьЧисло("damageBlockedByArmor")
	End Function
	Public Function Получить_ПоврежденоПротивников() As Integer
		Return ПолучитьЧисло("damaged")
	End Function
	Public Function Получить_НанесеноУрона() As Integer
		Return ПолучитьЧисло("damageDealt")
	End Function
	Public Function Получить_ПолученоУрона() As Integer
		Return ПолучитьЧисло("damageReceived")
	End Function
	Public Function Получить_ПолученоУронаБезЗасвета() As Integer
		Return ПолучитьЧисло("damageReceivedFromInvisibles")
	End Function
	Public Function Получить_СколькоРазУничтожен() As Integer
		Return ПолучитьЧисло("deathCount")
	End Function
	Public Function Получить_ПричинаУничтожения() As Integer
		Return ПолучитьЧисло("deathReason")
	End Function
	Public Function Получить_ПрямыхПопаданийВПротивника() As Integer
		Return ПолучитьЧисло("directEnemyHits")
	End Function
	Public Function Получить_ПолученоПрямыхПопаданий() As Integer
		Return ПолучитьЧисло("directHitsReceived")
	End Function
	Public Function Получить_ПолученоЧистогоОпыта() As Integer
		Return ПолучитьЧисло("xp")
	End Function
	Public Function Получить_СбитоОчковЗахватаБазы() As Integer
		Return ПолучитьЧисло("droppedCapturePoints")
	End Function
	Public Function Получить_Фрагов() As Integer
		Return ПолучитьЧисло("kills")
	End Function
	Public Function Получить_НанесеноОскФугасныхПовреждений() As Integer
		Return ПолучитьЧисло("explosionHits")
	End Function
	Public Function Получить_ПолученоОскФугасныхПовреждений() As Integer
		Return ПолучитьЧисло("explosionHitsReceived")
	End Function
	Public Function Получить_УничтожившийИгрок() As String
		' Uses the text reader, so the ID is returned exactly as stored, with no numeric parsing.
		Return ПолучитьСтроку("killerID")
	End Function
	Public Function Получить_ПродолжительностьЖизниВБою() As Integer
		Return ПолучитьЧисло("lifeTime")
	End Function
	Public Function Получить_МаксимальноеЗдоровье() As Integer
		Return ПолучитьЧисло("maxHealth")
	End Function
	Public Function Получить_ОсталосьЗдоровья() As Integer
		Return ПолучитьЧисло("health")
	End Function
	Public Function Получить_ПолученоПопаданийБезУрона() As Integer
		Return ПолучитьЧисло("noDamageDirectHitsReceived")
	End Function
	Public Function Получить_ПробитийПоПротивникам() As Integer
		Return ПолучитьЧисло("piercingEnemyHits")
	End Function
	Public Function Получить_Пробитий() As Integer
		Return ПолучитьЧисло("piercings")
	End Function
	Public Function Получить_ПолученоПробитий() As Integer
		Return ПолучитьЧисло("piercingsReceived")
	End Function
	Public Function Получить_ПолученоПотенциальногоУрона() As Integer
		Return ПолучитьЧисло("potentialDamageReceived")
	End Function
	Public Function Получить_Выездов() As Integer
		Return ПолучитьЧисло("rolloutsCount")
	End Function
	Public Function Получить_Выстрелов() As Integer
		Return ПолучитьЧисло("shots")
	End Function
	Public Function Получить_НанесеноСнайперскогоУрона() As Integer
		Return ПолучитьЧисло("sniperDamageDealt")
	End Function
	Public Function Получить_Засвечено() As Integer
		Return ПолучитьЧисло("spotted")
	End Function
	Public Function Получить_ПродолжительностьСтанаПоПротивникам() As Double
		Dim stunDuration As Double = 0
		Dim tag_Name As String = "stunDuration"
		' The tag text uses a dot. Swapping it for a comma and giving an explicit comma decimal
		' separator makes the parse the same under any thread culture.
		If Tags.ContainsKey(tag_Name) = True Then
			Dim ПродолжительностьСтанаПоПротивникам As String = Replace(Tags(tag_Name), ".", ",")
			' Kept to one decimal, so "7.46" gives 7.5; a missing tag gives 0.
			stunDuration = Math.Round(Convert.ToDouble(ПродолжительностьСтанаПоПротивникам, New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = ",", .NumberGroupSeparator = " "}), 1)
		End If
		Return stunDuration
	End Function
	Public Function Получить_ЗастаненоПротивников() As Integer
		Return ПолучитьЧисло("stunned")
	End Function
	Public Function Получить_СлучаевНанесенияСтана() As Integer
		Return ПолучитьЧисло("stunNum")
	End Function
	Public Function Получить_НанесеноУронаПоСоюзникам() As Integer
		Return ПолучитьЧисло("tdamageDealt")
	End Function
	Public Function Получить_УничтоженоСоюзников() As Integer
		Return ПолучитьЧисло("tkills")
	End Function
	Public Function Получить_ПротивниковПолучившихУрон() As Integer
		Return ПолучитьЧисло("totalDamaged")
	End Function

	Private Function ПолучитьЧисло(tag As String) As Integer
		' A missing tag counts as 0, the default shared by every numeric reader.
		If Tags.ContainsKey(tag) = False Then Return 0
		Dim s As String = Tags(tag)
		Dim t_float As Single, t_int As Integer
		' Whole numbers go straight to Int32; text with a dot goes through Single first.
		Select Case s.Contains(".")
			' An empty value throws FormatException, and a value outside the Int32 range throws
			' OverflowException.
			Case False : Return (Convert.ToInt32(s))
			Case True
				s = Replace(s, ".", ",")
				' Same culture-independent parse as the stun duration. Single holds about seven
				' significant digits, so "16777217.0" becomes 16777216 before rounding.
				t_float = Convert.ToSingle(s, New System.Globalization.NumberFormatInfo With {.NumberDecimalSeparator = ",", .NumberGroupSeparator = " "})
				' Convert.ToInt32 rounds to the nearest integer and sends halves to the even side,
				' so "12.5" gives 12 and "13.5" gives 14.
				t_int = Convert.ToInt32(t_float)
				Return t_int
		End Select
	End Function
	Private Function ПолучитьСтроку(tag As String) As String
		' The text "0" matches the numeric default, so a missing killer ID looks the same as a
		' zero count.
		If Tags.ContainsKey(tag) = False Then Return "0"
		Return Tags(tag)
	End Function
	''' <summary>
	''' No return type is declared, so the function returns Object, which holds the built String.
	''' Each numeric value is turned into text by implicit conversion with the current culture, so
	''' 12.3 km can show as "12,3".
	''' </summary>
	Public Function ПолучитьПравуюПанельДляФормыИтогов()
		Dim заголовок As String() = {
							"Пройдено километров",
							"    Обнаружено машин противника",
							"    Повреждено противников",
							"    Передано урона по засвету",
							"    Передано урона по гуслям",
							"    Очки захвата базы",
							"    Очки защиты базы",
							"Уничтожено союзников",
							"Нанесено повреждений союзникам"}
		' The first line is the vehicle summary followed by a blank line, because AppendLine adds
		' a second line break.
		Dim ТекущаяПанель As New StringBuilder
		ТекущаяПанель.AppendLine(Prefs.ОМашинеОднаСтрока & vbCrLf)
		' Values pair with заголовок by index, so both lists must keep the same length and order.
		' An extra value throws IndexOutOfRangeException.
		Dim значения As New List(Of String) From {
							Results.ПройденоКилометров,
							Results.Засвечено,
							Results.ПоврежденоПротивников,
							Results.ПереданоУронаПоЗасвету,
							Results.ПереданоУронаПоГусле,
							Results.ПолученоОчковЗахватаБазы,
							Results.СбитоОчковЗахватаБазы,
							Results.УничтоженоСоюзников,
							Results.НанесеноУронаПоСоюзникам}
		' The loop is bounded by значения, so if заголовок were longer its extra headers would be
		' dropped silently.
		For i = 0 To значения.Count - 1
			ТекущаяПанель.AppendLine(НормализоватьТекст(заголовок(i), значения(i)))
		Next
		' The extra vbCrLf adds a blank line after the last row, so the panel ends with an empty
		' line.
		Return ТекущаяПанель.ToString & vbCrLf
	End Function
	''' <summary>
	''' Eleven rows, and unlike the right panel there is no vehicle summary line at the top. Every
	''' value here is an Integer, so the culture only affects digit formatting.
	''' </summary>
	Public Function ПолучитьЛевуюПанельДляФормыИтогов() As String
		Dim заголовок As String() = {
							"Всего нанесено урона",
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
		' Rows are added by the same index-paired loop as the right panel; the builder starts
		' empty.
		Dim ТекущаяПанель As New StringBuilder

		' Values pair with заголовок by index, so both lists must keep the same length and order.
		' An extra value throws IndexOutOfRangeException.
		Dim значения As New List(Of String) From {
							Results.НанесеноУрона,
							Results.НанесеноСнайперскогоУрона,
							Results.Выстрелов,
							Results.ПрямыхПопаданийВПротивника,
							Results.Пробитий,
							Results.НанесеноОскФугасныхПовреждений,
							Results.ЗаблокированоУрона,
							Results.ПолученоПрямыхПопаданий,
							Results.ПолученоПробитий,
							Results.ПолученоОскФугасныхПовреждений,
							Results.ПолученоПопаданийБезУрона
												}
		For i = 0 To значения.Count - 1
			ТекущаяПанель.AppendLine(НормализоватьТекст(заголовок(i), значения(i)))
		Next
		' As in the right panel, the trailing vbCrLf leaves a blank line after the last row.
		Return ТекущаяПанель.ToString & vbCrLf
	End Function
	''' <summary>
	''' Builds one row as header, padding, value. The 40-character target counts only header, value
	''' and dots, so every row is four characters longer than ДлинаСтроки.
	''' </summary>
	Private Function НормализоватьТекст(
					 заголовок As String,
					 значение As String,
					 Optional ДлинаСтроки As Integer = 40) As String
		' Dots fill the line out to ДлинаСтроки. Header "    Выстрелов" (13 chars) and value "27"
		' give 25 dots, so with the four spaces the line is 44 chars. When header and value pass
		' 40, the count is negative, the loop runs zero times and only spaces separate them.
		Dim КоличествоТочек = ДлинаСтроки - значение.Count - заголовок.Count
		' These two spaces, and the two added after the dots, keep header and value apart even
		' when no dots fit.
		Dim заполнитель = "  "
		For i = 1 To КоличествоТочек
			заполнитель += "."
		Next
		заполнитель += "  "
		' Nothing is cut off, so a long header or value simply makes the row wider than the
		' others.
		Return заголовок + заполнитель + значение

	End Function

End Class
