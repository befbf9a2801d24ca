''' <summary>
''' Draws the pictures of the battle result: the minimap and the credits and experience table.
''' </summary>
Public Class Cls_РисованиеИнтерфейса

    ''' <summary>
    ''' One font helper serves every drawing made by this instance. ЭкономикуОпыт takes its Cuprum
    ''' fonts from it.
    ''' </summary>
    Private ReadOnly Шрифты As New cls_Шрифты

    ''' <summary>
    ''' The map's picture (MapPrefs.ФайлИзображенияКарты, dark green when it is missing) with the
    ''' routes layer over it, 512 px square as the layer is.
    ''' </summary>
    Public Function ПолучитьМиникарту() As Bitmap
        ' The canvas and the drawing size are both fixed at 512. A map picture or routes layer of
        ' another size is scaled to 512x512, not cropped.
        Dim размер As Integer = 512
        Dim миникарта As New Bitmap(размер, размер)
        Dim есть As Boolean
        ' FromSource reports through есть whether it got the picture. When есть is False, карта is
        ' not drawn and the dark green fill stays.
        Dim карта As Bitmap = New Cls_GetBitmap().FromSource(ThisReplay.Arena.MapPrefs.ФайлИзображенияКарты, есть)
        Using g As Graphics = Graphics.FromImage(миникарта)
            g.Clear(Color.DarkOliveGreen)
            If есть Then g.DrawImage(карта, 0, 0, размер, размер)
            ' The routes layer is drawn after the map so it lies on top. A Nothing layer is
            ' skipped and only the map is returned.
            Dim маршруты As Bitmap = ThisReplay.Arena.MapPrefs.СлойМаршрутовДляГлавнойФормы
            If маршруты IsNot Nothing Then g.DrawImage(маршруты, 0, 0, размер, размер)
        End Using
        Return миникарта
    End Function

    ''' <summary>
    ''' The author's credits and experience of ThisReplay.RollResult as a table: one line per item,
    ''' a column without and one with premium account (the one the author had is bright), the
    ''' costs, and the totals.
    ''' </summary>
    Public Function ЭкономикуОпыт() As Bitmap
        ' Every value comes from the shared ThisReplay, so it must already be filled when this is
        ' called.
        Dim итоги As Cls_WR_RollResult = ThisReplay.RollResult
        Dim без As Cls_WR_RollResult.СереброЗаБой = итоги.Серебро_БезПремиума
        Dim под As Cls_WR_RollResult.СереброЗаБой = итоги.Серебро_ПодПремиумом
        Dim опытБез As Cls_WR_RollResult.ОпытЗаБой = итоги.Опыт_БезПремиума
        Dim опытПод As Cls_WR_RollResult.ОпытЗаБой = итоги.Опыт_ПодПремиумом
        ' A line is its title and the two column values; a title alone is a section heading.
        Dim строки As String(,) = {
            {"Кредиты", "Без премиума", "С премиумом"},
            {"Начислено за бой", без.НачисленоЗаБой, под.НачисленоЗаБой},
            {"Бонус за боевые задачи и события", без.БонусЗаБоевыеЗадачиИСобытия, под.БонусЗаБоевыеЗадачиИСобытия},
            {"Бонус за игру во взводе", без.БонусЗаИгруВоВзводе, под.БонусЗаИгруВоВзводе},
            {"Штраф за урон союзникам", без.ШтрафЗаУронСоюзникам, под.ШтрафЗаУронСоюзникам},
            {"Компенсация за урон от союзников", без.КомпенсацияЗаУронОтСоюзников, под.КомпенсацияЗаУронОтСоюзников},
            {"Ремонт", итоги.Серебро_Ремонт, итоги.Серебро_Ремонт},
            {"Пополнение боекомплекта", итоги.Серебро_ПополнениеБоекомплекта, итоги.Серебро_ПополнениеБоекомплекта},
            {"Пополнение снаряжения", итоги.Серебро_ПополнениеСнаряжения, итоги.Серебро_ПополнениеСнаряжения},
            {"Итого", без.Итого(), под.Итого()},
            {"Опыт", "", ""},
            {"Начислено за бой", опытБез.НачисленоЗаБой, опытПод.НачисленоЗаБой},
            {"За игру взводом", опытБез.ЗаИгруВзводом, опытПод.ЗаИгруВзводом},
            {"Штраф за урон союзникам", опытБез.ШтрафЗаУронСоюзникам, опытПод.ШтрафЗаУронСоюзникам},
            {"Бонус за боевые задачи и события", опытБез.БонусЗаБоевыеЗадачиИСобытия, опытПод.БонусЗаБоевыеЗадачиИСобытия},
            {"Надбавка за уровень премиум машины", опытБез.НадбавкаЗаУровеньПремиумМашины, опытПод.НадбавкаЗаУровеньПремиумМашины},
            {"Награда за первую победу в день", "x" & опытБез.НаградаЗаПервуюПобедуВДень, "x" & опытПод.НаградаЗаПервуюПобедуВДень},
            {"Свободный опыт", итоги.ОпытСвободный_БезПремиума.НачисленоЗаБой + итоги.ОпытСвободный_БезПремиума.БонусЗаБоевыеЗадачиИСобытия,
                               итоги.ОпытСвободный_ПодПремиумом.НачисленоЗаБой + итоги.ОпытСвободный_ПодПремиумом.БонусЗаБоевыеЗадачиИСобытия},
            {"Получено", "", ""},
            {"Кредитов", итоги.СереброЧистыми, ""},
            {"Опыта", итоги.ОпытНаЛенту, ""},
            {"Бон", итоги.ПолученоБон, ""},
            {"Золота", итоги.ПолученоЗолота, ""}}

        Dim ширина As Integer = 609
        Dim высотаСтроки As Integer = 24
        ' The height is one 24 px row per table line, plus 10 px at the top and bottom. The 23
        ' lines give 23*24+20 = 572 px.
        Dim картинка As New Bitmap(ширина, (строки.GetUpperBound(0) + 1) * высотаСтроки + 20)
        Dim шрифт As Font = Шрифты.Использовать_Cuprum_Regular(11)
        Dim шрифтЗаголовка As Font = Шрифты.Использовать_Cuprum_Bold(12)
        Dim справа As New StringFormat With {.Alignment = StringAlignment.Far}
        Dim бледный As New SolidBrush(Color.Gray)
        ' The value columns use яркий (textColor) and бледный (gray). Which column gets which is
        ' chosen below by ПремиумАккаунтВключен.
        Dim яркий As New SolidBrush(textColor)
        Using g As Graphics = Graphics.FromImage(картинка)
            g.Clear(Color.FromArgb(25, 23, 17))
            Dim y As Integer = 10
            For i As Integer = 0 To строки.GetUpperBound(0)
                ' The numbers were already turned into strings when the String(,) literal was
                ' built, so every cell compares as text.
                Dim строка As String() = {строки(i, 0), строки(i, 1), строки(i, 2)}
                ' AndAlso binds tighter than OrElse. A line is a heading when both values are
                ' empty, or when it is the Кредиты line, whose values are the column titles. For
                ' example, Опыт with "" and "" is a heading, but Кредитов with only column 2 empty
                ' is not.
                Dim заголовок As Boolean = строка(1) = "" AndAlso строка(2) = "" OrElse строка(0) = "Кредиты"
                If заголовок Then
                    g.DrawString(строка(0), шрифтЗаголовка, Brushes.WhiteSmoke, 10, y)
                    ' The rule sits 3 px above the next row and 10 px in from each edge, so it
                    ' spans 589 of the 609 px.
                    g.FillRectangle(New SolidBrush(Color.FromArgb(60, 58, 48)), 10, y + высотаСтроки - 3, ширина - 20, 1)
                Else
                    g.DrawString(строка(0), шрифт, яркий, 20, y)
                End If
                ' Column 1 ends at x=460 and column 2 ends 10 px before the right edge, both
                ' right-aligned. With premium on, column 2 is bright and column 1 gray, and the
                ' other way round without it. Headings follow the same rule.
                g.DrawString(строка(1), If(заголовок, шрифтЗаголовка, шрифт), If(итоги.ПремиумАккаунтВключен, бледный, яркий), 460, y, справа)
                g.DrawString(строка(2), If(заголовок, шрифтЗаголовка, шрифт), If(итоги.ПремиумАккаунтВключен, яркий, бледный), ширина - 10, y, справа)
                y += высотаСтроки
            Next
        End Using
        Return картинка
    End Function
End Class
