Partial Public Class frm_UI_BattleResult
    Inherits Form

    ''' <summary>
    ''' Only column 4 with a non-empty badge1 cell shows the badge popup; anything else hides it.
    ''' </summary>
    Public Sub ПоказатьШеврон_Союзники()

        'а чевронов иначе быть не может, потому что у анонимов не нужно их показывать.
        'Описание чеврона в одном лок.файле и текст статы = ID в лок.файле.

        '12345, This is a first badge title
        '12345, This is a first badge description

        If dt1_mouse_Row > -1 And dt1_mouse_Column = 4 Then
            Dim ЧитаемаяСтрока As String
            ЧитаемаяСтрока = DataGridView1.Item("badge1", dt1_mouse_Row).Value
            If ЧитаемаяСтрока.Count > 0 Then
                'все проверки пройдены, выполняем
                Dim КодШеврона As String = DataGridView1.Item("ID", dt1_mouse_Row).Value
                ' Hiding first lets the popup reappear at the new row's position.
                If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
                Dim КоординатыОбластиКурсора As New Size


                КоординатыОбластиКурсора.Height = Me.Location.Y + DataGridView1.Location.Y + ((dt1_mouse_Row + 2) * 22) + 4
                КоординатыОбластиКурсора.Width = Me.Location.X + 10 + 140

                ОписаниеШеврона.BattleID = КодШеврона
                ОписаниеШеврона.Show(Me)
                ОписаниеШеврона.Location = КоординатыОбластиКурсора
            Else
                If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
            End If

        Else
            If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()

        End If

    End Sub


    Private Sub DataGridView1_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellMouseEnter

        Dim dt1_mouse_Row_old As Integer = dt1_mouse_Row
        dt1_mouse_Row = e.RowIndex
        'теперь у нас в переменных координаты новой ячейки, в которую мы перешли, а dt1_mouse_Row_old = предыдущий индекс.

        'Проверка на то, покидали ли мы строку. Если не покидали, то показываем анонима на той же строке. Если покидали - пересчёт координат.
        If dt1_mouse_Row = dt1_mouse_Row_old Then
            'ничего не делаем
        Else
            строкаАнонимСоюзникиВерх = ((dt1_mouse_Row + 1) * 22) + 11
            строкаАнонимСоюзникиНиз = строкаАнонимСоюзникиВерх + 10

            If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
        End If
        'Показ анонима не можем запустить сюда - иначе он будет скакать и мерцать при движении по строке (ведь мы начинаем показывать его каждый раз, когда сюда зашли).
        dt1_mouse_Column = e.ColumnIndex
        ПерерисоватьКурсор_Союзники()
        ПоказатьШеврон_Союзники()

    End Sub

    Private Sub DataGridView1_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView1.MouseLeave
        ' Resetting to -1 makes the next entry count as a row change, so the band is recomputed.
        dt1_mouse_Row = -1
        dt1_mouse_Column = -1
        If статаЗагружена = False Then
            Me.Cursor = Cursors.AppStarting
        Else
            Me.Cursor = Cursors.Default
        End If

        If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
        If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()

    End Sub


    Private Sub DataGridView2_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView2.MouseMove
        СообщитьПроАнонима_Противник(e.X, e.Y)
    End Sub

    Public Sub СообщитьПроАнонима_Противник(dt2_mouse_X As Integer, dt2_mouse_Y As Integer)
        СообщитьПроАнонима_Противник_парсер2021(dt2_mouse_X, dt2_mouse_Y)

    End Sub

    Public Sub СообщитьПроАнонима_Противник_парсер2021(dt2_mouse_X As Integer, dt2_mouse_Y As Integer)
        ' Despite its name, True means the popup must be hidden at the end. It turns False only
        ' while the cursor is inside the name band of an anonymous row.
        Dim Показываем_Анонима As Boolean = True 'значение по умолчанию, переменная-выключатель.
        ' RowIndex -1 is the header row. The anonim_2 cell holds the text "True" for hidden
        ' players.
        If dt2_mouse_Row > -1 And dt2_mouse_Column = 4 Then
            'работаем только в 4 ячейке и после первой строки, чтобы не елозила мышка по заголовку

            Dim ЧитаемаяСтрока As String
            ЧитаемаяСтрока = DataGridView2.Item("anonim_2", dt2_mouse_Row).Value
            'Я СЮДА ПЕРЕШЁЛ, ТОЛЬКО НЕ УВЕРЕН, ПРАВИЛЬНО ЛИ ПОНИМАЮ ТУТ КУРСОР.
            If ЧитаемаяСтрока = "True" Then
                'работаем только там, где анонимы

                If dt2_mouse_X > столбецАнонимПротивники And dt2_mouse_X < столбецАнонимПротивникиКрай And dt2_mouse_Y > строкаАнонимПротивникиВерх And dt2_mouse_Y < строкаАнонимПротивникиНиз Then
                    'ПОДОБЬЁМ БАБКИ, ЗАПОМНИМ, ЧТО СЮДА ДОШЛИ ОНА И НИЧЕГО НЕ ПОКАЗЫВАЕТСЯ.
                    Показываем_Анонима = False

                    ' The popup is shown only when hidden, so moving within the band does not
                    ' re-show it.
                    If ОписаниеАнонима.Visible = False Then

                        Dim ID As String = DataGridView2.Item("ID2", dt2_mouse_Row).Value
                        ' The ID2 cell value is the key into ThisReplay.Arena.Gamers and must be
                        ' present there.
                        Dim NameFAKE As String = ThisReplay.Arena.Gamers(ID).Name_fake
                        Dim NAMEReal As String = ThisReplay.Arena.Gamers(ID).Name

                        Dim КоординатыОбластиКурсора_Противники As New Size
                        КоординатыОбластиКурсора_Противники.Height = Me.Location.Y + DataGridView2.Location.Y + ((dt2_mouse_Row + 2) * 22) + 4
                        КоординатыОбластиКурсора_Противники.Width = Me.Location.X + DataGridView2.Location.X + 260 + 5


                        ОписаниеАнонима.fakeName = NameFAKE
                        ОписаниеАнонима.realName = NAMEReal
                        ОписаниеАнонима.Show(Me)
                        ОписаниеАнонима.Location = КоординатыОбластиКурсора_Противники

                    End If
                End If
            End If
            'дальше будем прятать, если это было надо...
        End If
        'Мы точно должны прятать анонима?
        If Показываем_Анонима = True Then
            If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
        End If
    End Sub

    Public Sub ПерерисоватьКурсор_Противники()
        '------------------------------------------------------------------------------------------------------------------
        'ПРОТИВНИКИ


        If dt2_mouse_Row = -1 And dt2_mouse_Column > -1 Then

            'Если по строке курсор ещё не немного пошарился, то есть мы только перешли на таблицу, обрабатываем только столбец
            Dim cell_column_name As String = (DataGridView2.Columns(dt2_mouse_Column).Name)
            Select Case cell_column_name
                Case "Sorting2" '"Номер строки"
                    Me.Cursor = Cursors.Hand
                Case "Player2" 'Игрок
                    Me.Cursor = Cursors.Hand
                Case "Vehicle2" 'Tank
                    Me.Cursor = Cursors.Hand
                Case "Damage2" 'Урон
                    Me.Cursor = Cursors.Hand
                Case "Xp2"
                    Me.Cursor = Cursors.Hand
                Case "Frags2" 'убийства
                    Me.Cursor = Cursors.Hand
                Case "ассистFull2" 'ассист
                    Me.Cursor = Cursors.Hand
                Case Else
                    If статаЗагружена = False Then
                        Me.Cursor = Cursors.AppStarting
                    Else
                        Me.Cursor = Cursors.Default
                    End If
            End Select
            '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        Else
            ' Inside the rows the cursor stays AppStarting until статаЗагружена is set, then
            ' Default.
            If статаЗагружена = False Then
                Me.Cursor = Cursors.AppStarting
            Else
                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as the allied version, but for column 7 and badge2, with the popup set further right.
    ''' </summary>
    Public Sub ПоказатьШеврон_Противники()

        '12345, This is a first badge title
        '12345, This is a first badge description

        'Проверяем тут, не пустая ли строка.

        If dt2_mouse_Row > -1 And dt2_mouse_Column = 7 Then
            Dim ЧитаемаяСтрока As String
            ЧитаемаяСтрока = DataGridView2.Item("badge2", dt2_mouse_Row).Value
            If ЧитаемаяСтрока.Count > 0 Then
                'все проверки пройдены, выполняем
                Dim КодШеврона As String = DataGridView2.Item("ID2", dt2_mouse_Row).Value

                If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
                Dim КоординатыОбластиКурсора_Противники_Шеврон As New Size
                КоординатыОбластиКурсора_Противники_Шеврон.Height = Me.Location.Y + DataGridView2.Location.Y + ((dt2_mouse_Row + 2) * 22) + 4
                КоординатыОбластиКурсора_Противники_Шеврон.Width = Me.Location.X + DataGridView2.Location.X + 120 + 5


                ОписаниеШеврона.BattleID = КодШеврона
                ОписаниеШеврона.Show(Me)
                ОписаниеШеврона.Location = КоординатыОбластиКурсора_Противники_Шеврон

            Else
                If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
            End If

        Else
            If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()
        End If

    End Sub

    Private Sub DataGridView2_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter
        'Высота каждой строки 22 пикселя.
        Dim dt2_mouse_Row_old As Integer = dt2_mouse_Row
        ' Recomputing the band only on a row change keeps it fixed while moving along one row. Row
        ' 2 gives a band from 77 to 87 pixels in grid coordinates, with rows 22 pixels high.
        dt2_mouse_Row = e.RowIndex
        'теперь у нас в переменных координаты новой ячейки, в которую мы перешли, а dt2_mouse_Row_old = предыдущий индекс.

        'Проверка на то, покидали ли мы строку. Если не покидали, то показываем анонима на той же строке. Если покидали - пересчёт координат.
        If dt2_mouse_Row = dt2_mouse_Row_old Then
            'ничего не делаем
        Else
            строкаАнонимПротивникиВерх = ((dt2_mouse_Row + 1) * 22) + 11
            строкаАнонимПротивникиНиз = строкаАнонимПротивникиВерх + 10

            If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
        End If
        'Показ анонима не можем запустить сюда - иначе он будет скакать и мерцать при движении по строке (ведь мы начинаем показывать его каждый раз, когда сюда зашли).

        dt2_mouse_Column = e.ColumnIndex
        ПерерисоватьКурсор_Противники()
        ПоказатьШеврон_Противники()
    End Sub

    Private Sub DataGridView2_MouseLeave(sender As Object, e As EventArgs) Handles DataGridView2.MouseLeave
        ' Resetting to -1 makes the next entry count as a row change, so the band is recomputed.
        dt2_mouse_Row = -1
        dt2_mouse_Column = -1
        If статаЗагружена = False Then
            Me.Cursor = Cursors.AppStarting
        Else
            Me.Cursor = Cursors.Default
        End If

        If ОписаниеШеврона.Visible Then ОписаниеШеврона.Hide()

        If ОписаниеАнонима.Visible Then ОписаниеАнонима.Hide()
    End Sub

    Public Property ФормаОписанияАчивки() As frm_UI_PopUp_AchieveDescription
        Get
            Return _ФормаОписанияАчивки
        End Get
        Set(ByVal ВходящийПосле_ФормаОписанияАчивки As frm_UI_PopUp_AchieveDescription)

            _ФормаОписанияАчивки = ВходящийПосле_ФормаОписанияАчивки
        End Set
    End Property

    Private Sub Picture_Achievements_MouseMove(sender As Object, e As MouseEventArgs) Handles Picture_Achievements.MouseMove
        ' In developer mode the label shows the award code under the cursor.
        If РежимРазработчикаВключен Then
            Label_AchievList.Text = КоординатыНаград(e.X)
        End If

        ПоказатьАчивкуЕслиНужно(e.X)
    End Sub

    Private Sub Picture_Achievements_MouseLeave(sender As Object, e As EventArgs) Handles Picture_Achievements.MouseLeave
        If РежимРазработчикаВключен Then
            Label_AchievList.Text = ""
        End If
        If ФормаОписанияАчивки.Visible Then ФормаОписанияАчивки.Hide()

        ПоследняяПоказаннаяАчивка = ""
    End Sub


    ''' <summary>
    ''' Runs on every mouse move over the strip. Only a change of award code rebuilds the popup, so
    ''' moving inside one award does not make it flicker.
    ''' </summary>
    Public Sub ПоказатьАчивкуЕслиНужно(координата As Integer) 'на входе - номер пикселя по оси Х,
        'На выходе у нас чёткое понимание, находимся ли мы тут на пустом месте, или на чём-то, что нужно показывать.
        Dim КодТекущейАчивки As String
        КодТекущейАчивки = КоординатыНаград(координата)
        If КодТекущейАчивки = "" Then
            ПоследняяПоказаннаяАчивка = ""
            If ФормаОписанияАчивки.Visible Then ФормаОписанияАчивки.Hide()

        Else
            If (ПоследняяПоказаннаяАчивка = КодТекущейАчивки) Then
                'Ничего не делаем, форма уже открыта, не пересчитываем и не показываем её по новой
            Else
                ПоказатьАчивку(КодТекущейАчивки, координата)
            End If

        End If

    End Sub

    Public Sub ПоказатьАчивку(кодАчивки As String, координата As Integer) 'на входе - код ачивки и координата по X. Нужно, чтобы грамотно рассчитать,
        'куда сдвинуть описание слева-сверху.

        '---------------------------------------------------
        If ФормаОписанияАчивки.Visible Then ФормаОписанияАчивки.Hide()


        ПоследняяПоказаннаяАчивка = кодАчивки 'запоминаем код, чтобы дальше не пересчётывать размеры и месторасположение, если продолжаем елозить по той же.
        'Конец обязательного раздела
        '---------------------------------------------------

        Dim загружено As Boolean
        Dim картинки As Cls_GetBitmap = New Cls_GetBitmap
        Dim ЭтаАчивка As Cls_WR_AchievementInfo
        ЭтаАчивка = ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).Achievments(кодАчивки)
        ' When FromSource reports a failed load, the stock big image is used instead.
        Dim картинкаНаграды As Bitmap

        картинкаНаграды = картинки.FromSource(ЭтаАчивка.PictBig, загружено)

        'Ссылаемся на класс ачивки, получаем от него путь, затем отдаём путь классу get_bitmap. Если он вернёт False, то берём дефолтный рисунок ачивки.

        'Если не смогли получить картинку
        If загружено = False Then
            картинкаНаграды = My.Resources.achiev_noImage_big
        End If
        ФормаОписанияАчивки.PictureBox1.Image = картинкаНаграды

        ФормаОписанияАчивки.Label2.Text = ЭтаАчивка.NameRussian
        ' The text is built as description, condition, repeat count, then history. The escape
        ' replacements below run on the whole text, history included.
        Dim ОписаниеАчивкиФинальный As String
        ОписаниеАчивкиФинальный = ЭтаАчивка.DescRussian

        Dim ДопусловиеНаАчивке As String
        ДопусловиеНаАчивке = ЭтаАчивка.ConditionRussian
        If ДопусловиеНаАчивке.Count > 0 Then
            ОписаниеАчивкиФинальный &= vbNewLine & ДопусловиеНаАчивке
        End If

        ' The total is shown only for repeatable awards whose TagExtension starts with a digit.
        ' Without history text, an extra blank line separates the total from the description.
        If ЭтаАчивка.Type = "repeatable" Then
            If ЭтаАчивка.TagExtension.Count > 0 Then 'Показывать нужно только если число не пустое.
                If Char.IsDigit(ЭтаАчивка.TagExtension(0)) Then
                    If ЭтаАчивка.HeroInfo.Count = 0 Then
                        ОписаниеАчивкиФинальный &= vbNewLine
                    End If
                    ОписаниеАчивкиФинальный &= vbNewLine & "Всего наград получено: " & ЭтаАчивка.TagExtension
                End If
            End If
        End If

        If ЭтаАчивка.HeroInfo.Count > 0 Then
            ОписаниеАчивкиФинальный &= vbNewLine & vbNewLine & "Историческая справка:" & vbNewLine & ЭтаАчивка.HeroInfo
        End If


        '--------------------------------
        ОписаниеАчивкиФинальный = Replace(ОписаниеАчивкиФинальный, "\n", vbNewLine)

        '--------------------------------

        ОписаниеАчивкиФинальный = Replace(ОписаниеАчивкиФинальный, "nbsp;", " ")

        '--------------------------------
        ОписаниеАчивкиФинальный = Replace(ОписаниеАчивкиФинальный, "\t", " ")
        '--------------------------------
        'ПРОБЕЛЫ СОЗДАЮТ НЕРАЗРЫВ РАМКИ
        ФормаОписанияАчивки.Label1.Text = ОписаниеАчивкиФинальный & vbNewLine & "         " & vbNewLine & "         "


        ' Height carries the Y and Width the X once assigned to Location. With the form at Y 100,
        ' the strip at Y 400 and a popup 150 high, the popup's top lands at 348, just above the
        ' strip.
        Dim КоординатыПоявленияОписанияАчивки As New Size
        КоординатыПоявленияОписанияАчивки.Height = Me.Location.Y + Picture_Achievements.Location.Y - 2 - ФормаОписанияАчивки.Height
        'Если выше 600, значит пора уползать левее, открываем диалоговое окно за правую границу ачивки.
        If координата > 600 Then
            КоординатыПоявленияОписанияАчивки.Width = Me.Location.X + Picture_Achievements.Location.X + КоординатыОкнаНаграды(кодАчивки) - ФормаОписанияАчивки.Width
        Else
            КоординатыПоявленияОписанияАчивки.Width = Me.Location.X + Picture_Achievements.Location.X + КоординатыОкнаНаграды(кодАчивки)
        End If


        ФормаОписанияАчивки.Show(Me)
        ФормаОписанияАчивки.Location = КоординатыПоявленияОписанияАчивки
    End Sub

End Class
