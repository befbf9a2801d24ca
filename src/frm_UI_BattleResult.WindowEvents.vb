Imports System.ComponentModel
Imports System.IO

Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    ''' <summary>Where the cursor holds the window while it is moved, from its top-left corner.</summary>
    Private точкаЗахвата As Size

    ''' <summary>The same column of the other table, for the columns a click on the header sorts.</summary>
    Private Shared ReadOnly ПарыСтолбцов As New Dictionary(Of String, String) From {
        {"Sorting", "Sorting2"}, {"stats", "stats2"}, {"eff1", "eff2"}, {"Player", "Player2"}, {"Vehicle", "Vehicle2"},
        {"Frags", "Frags2"}, {"ассистFull", "ассистFull2"}, {"Damage", "Damage2"}, {"Xp", "Xp2"}}

    Private WithEvents _КритыПротивника As New Frm_UI_PopUp_BattleEff

    Private Sub BattleResult_Load(sender As Object, e As EventArgs) Handles Me.Load
        ЗагрузитьКомандныйРезультат()
    End Sub

    Private Sub BattleResult_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Timer_СтатистикиВсехИгроков.Stop()
        Timer_ПоказатьСтаткуВыбранногоИгрока.Stop()
        ОписаниеШеврона.Close()
        ОписаниеАнонима.Close()
        ФормаОписанияАчивки.Close()
        _КритыПротивника.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the window; the other keys go to the main window, which switches replays.
    ''' While the statistics timer runs, its next tick passes the key on after stopping.
    ''' </summary>
    Private Sub BattleResult_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Close()
        ElseIf Timer_СтатистикиВсехИгроков.Enabled Then
            НаправлениеСменыРеплея = e
            СменитьРеплейЧерезОстановкуСбораСтаты = True
        Else
            frm_UI_Main.ГорячиеКлавишиДругихФорм(e, Me)
        End If
    End Sub

#Region "Перемещение окна без рамки"
    Private Sub Захватить_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, Panel_Результаты.MouseDown, PictureBox_TopLine.MouseDown, PictureBox_Routes.MouseDown, PictureTank.MouseDown,
            Label1.MouseDown, Label2.MouseDown, Label3.MouseDown, Label4.MouseDown, LabelHP1.MouseDown, LabelHP2.MouseDown, LabelTypes1.MouseDown, LabelTypes2.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        точкаЗахвата = New Size(Control.MousePosition.X - Left, Control.MousePosition.Y - Top)
        AddHandler CType(sender, Control).MouseMove, AddressOf Переместить_MouseMove
        AddHandler CType(sender, Control).MouseUp, AddressOf Отпустить_MouseUp
    End Sub

    Private Sub Переместить_MouseMove(sender As Object, e As MouseEventArgs)
        Location = Control.MousePosition - точкаЗахвата
    End Sub

    Private Sub Отпустить_MouseUp(sender As Object, e As MouseEventArgs)
        RemoveHandler CType(sender, Control).MouseMove, AddressOf Переместить_MouseMove
        RemoveHandler CType(sender, Control).MouseUp, AddressOf Отпустить_MouseUp
    End Sub
#End Region

#Region "Кнопка закрытия"
    Private Sub PictureBox_Close_Click(sender As Object, e As EventArgs) Handles PictureBox_Close.Click
        Close()
    End Sub

    Private Sub PictureBox_Close_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox_Close.MouseDown
        PictureBox_Close.Image = My.Resources._close_button_click
    End Sub

    Private Sub PictureBox_Close_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseEnter
        PictureBox_Close.Image = My.Resources._close_button_active
    End Sub

    Private Sub PictureBox_Close_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox_Close.MouseLeave
        PictureBox_Close.Image = My.Resources._close_button
    End Sub
#End Region

    Private Sub DataGridView1_MouseMove(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseMove
        СообщитьПроАнонима_Союзники(e.X, e.Y)
    End Sub

#Region "Сортировка: вторая таблица следует за первой"
    Private Sub DataGridView1_Sorted(sender As Object, e As EventArgs) Handles DataGridView1.Sorted
        ОтсортироватьДругуюТаблицу(DataGridView1, DataGridView2, ПарыСтолбцов)
    End Sub

    Private Sub DataGridView2_Sorted(sender As Object, e As EventArgs) Handles DataGridView2.Sorted
        ОтсортироватьДругуюТаблицу(DataGridView2, DataGridView1, ПарыСтолбцов.ToDictionary(Function(п) п.Value, Function(п) п.Key))
    End Sub

    ''' <summary>
    ''' Sorts the other table by the same column in the same direction; the other table's own Sorted
    ''' comes back while сортировкаЗавершена is False and does nothing.
    ''' </summary>
    Private Sub ОтсортироватьДругуюТаблицу(отсортированная As DataGridView, другая As DataGridView, пары As Dictionary(Of String, String))
        If Not сортировкаЗавершена OrElse отсортированная.SortedColumn Is Nothing Then Exit Sub
        If Not пары.ContainsKey(отсортированная.SortedColumn.Name) Then Exit Sub
        сортировкаЗавершена = False
        lastSorted = отсортированная.SortedColumn.Name
        предНаправление = If(отсортированная.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
        другая.Sort(другая.Columns(пары(lastSorted)), предНаправление)
        сортировкаЗавершена = True
        DataGridView1.ClearSelection()
        DataGridView2.ClearSelection()
    End Sub
#End Region

#Region "Перетаскивание реплея на окно"
    Private Sub Реплей_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter, DataGridView1.DragEnter, DataGridView2.DragEnter, Panel_Результаты.DragEnter, PictureBox_TopLine.DragEnter
        e.Effect = If(ПутьПеретаскиваемогоРеплея(e) <> "", DragDropEffects.Copy, DragDropEffects.None)
    End Sub

    ''' <summary>
    ''' The dropped replay is read by the main window, and this window opens again for it.
    ''' </summary>
    Private Sub Реплей_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop, DataGridView1.DragDrop, DataGridView2.DragDrop, Panel_Результаты.DragDrop, PictureBox_TopLine.DragDrop
        Dim путь As String = ПутьПеретаскиваемогоРеплея(e)
        If путь <> "" Then frm_UI_Main.ОткрытьРеплейВОкне(путь, Me)
    End Sub

    ''' <summary>The first dragged file when it is a replay, else "".</summary>
    Private Shared Function ПутьПеретаскиваемогоРеплея(e As DragEventArgs) As String
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Return ""
        Dim файлы As String() = e.Data.GetData(DataFormats.FileDrop)
        If файлы Is Nothing OrElse файлы.Length = 0 Then Return ""
        Select Case LCase(Path.GetExtension(файлы(0)))
            Case ".wotreplay", ".mtreplay"
                Return файлы(0)
        End Select
        Return ""
    End Function
#End Region

    ''' <summary>
    ''' The tables again with real or battle names; the statistics already got stay, and the
    ''' selected player stays selected.
    ''' </summary>
    Private Sub CheckBox_realNames_Click(sender As Object, e As EventArgs) Handles CheckBox_realNames.Click
        Dim выбранный As String = выбранныйВТаблице_BattleID
        НаполнитьТаблицы()
        ПоказатьСтатувТаблице()
        выбранныйВТаблице_BattleID = выбранный
        ВыбранДругойИгрок(выбранный)
    End Sub

    ''' <summary>
    ''' With a vehicle change, button N shows the N-th used vehicle of the selected player, 0 all of
    ''' them; ПоказатьРезультатыИгрока sets the buttons itself meanwhile.
    ''' </summary>
    Private Sub RadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton0.CheckedChanged, RadioButton1.CheckedChanged, RadioButton2.CheckedChanged, RadioButton3.CheckedChanged,
            RadioButton4.CheckedChanged, RadioButton5.CheckedChanged, RadioButton6.CheckedChanged, RadioButton7.CheckedChanged
        If идетПерерисовкаРезультатовИгрока OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        ПоказатьРезультатыИгрока(выбранныйВТаблице_BattleID, CInt(Mid(CType(sender, RadioButton).Name, Len("RadioButton") + 1)))
    End Sub

#Region "Ссылки на страницы игрока"
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ОткрытьСтраницу(ссылкаНаСайтКттс)
    End Sub

    Private Sub LinkLabel1_MouseEnter(sender As Object, e As EventArgs) Handles LinkLabel1.MouseEnter
        LinkLabel1.LinkColor = textColor
        Cursor = Cursors.Hand
    End Sub

    Private Sub LinkLabel1_MouseLeave(sender As Object, e As EventArgs) Handles LinkLabel1.MouseLeave
        LinkLabel1.LinkColor = Color.Gray
        Cursor = If(статаЗагружена, Cursors.Default, Cursors.AppStarting)
    End Sub

    ''' <summary>The selected player's personal file on the game's site.</summary>
    Private Sub ЛичноеДело_Click(sender As Object, e As EventArgs) Handles Stata_1.Click, WG_1.Click, WIN_1.Click, WN_1.Click, РЭ_1.Click, BTTL_1.Click, Label5.Click, Label7.Click, Label9.Click, Label10.Click
        ОткрытьСтраницу(ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).WebResourses.WorldOfTanks)
    End Sub

    ''' <summary>The page in the browser.</summary>
    Private Shared Sub ОткрытьСтраницу(адрес As String)
        If адрес <> "" Then ОткрытьПапкуИлиСсылку(адрес)
    End Sub
#End Region

#Region "Подсказки боевой эффективности и экономики"
    ''' <summary>
    ''' Over an enemy's vehicle, the crits the author's vehicle dealt to it (when the author fought
    ''' him); elsewhere the pop-up hides.
    ''' </summary>
    Private Sub DataGridView2_CellMouseEnter_Криты(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellMouseEnter
        Dim противник As String = ""
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso DataGridView2.Columns(e.ColumnIndex).Name = "Vehicle2" Then противник = DataGridView2.Item("ID2", e.RowIndex).Value
        Dim машиныАвтора = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId).Vehicles
        If противник <> "" AndAlso машиныАвтора.ContainsKey("0") AndAlso машиныАвтора("0").Opponents.ContainsKey(противник) Then
            _КритыПротивника.Hide()
            _КритыПротивника.Строка = противник
            _КритыПротивника.Show(Me)
            Dim ячейка As Rectangle = DataGridView2.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, False)
            _КритыПротивника.Location = DataGridView2.PointToScreen(New Point(ячейка.Left, ячейка.Bottom + 2))
        ElseIf _КритыПротивника.Visible Then
            _КритыПротивника.Hide()
        End If
    End Sub

    Private Sub DataGridView2_MouseLeave_Криты(sender As Object, e As EventArgs) Handles DataGridView2.MouseLeave
        If _КритыПротивника.Visible Then _КритыПротивника.Hide()
    End Sub

    ''' <summary>
    ''' A click on the author's experience opens his credits and experience.
    ''' </summary>
    Private Sub DataGridView1_CellClick_Экономика(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse DataGridView1.Columns(e.ColumnIndex).Name <> "Xp" Then Exit Sub
        If DataGridView1.Item("ID", e.RowIndex).Value <> ThisReplay.Author.BattleId Then Exit Sub
        If Not Frm_UI_EcoExpResultsPopOver.Visible Then Frm_UI_EcoExpResultsPopOver.Show(Me)
        Frm_UI_EcoExpResultsPopOver.Paint()
        Frm_UI_EcoExpResultsPopOver.Location = Control.MousePosition + New Size(10, 10)
        Frm_UI_EcoExpResultsPopOver.Activate()
    End Sub
#End Region

End Class
