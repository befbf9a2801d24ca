Imports System.ComponentModel
Imports System.IO

Partial Public Class Frm_ReplaysManager

    'В этом классе будет только код:
    '        часть7. столбцы, древо и фильтры, избранное, дни боёв.

#Region "Столбцы"

    ''' <summary>
    ''' The visible columns of the grid among those with a checkbox, one name a line.
    ''' </summary>
    Dim ColumnsFile As String = IO.Path.Combine(PrefsPath, "mycollection_columns")

    ''' <summary>
    ''' Checkbox of "Настройка столбцов" → the column it shows or hides; its text is the header.
    ''' </summary>
    Private ЧекБоксыСтолбцов As Dictionary(Of CheckBox, String)
    Private ВидимыеСтолбцы As New HashSet(Of String)

    ''' <summary>
    ''' Columns with no checkbox that the grid shows, with their headers; every other one of them
    ''' (FilePath, MiniKey, Roll_DateToInt and the like) only serves the code and stays hidden.
    ''' </summary>
    Private ReadOnly СтолбцыБезЧекБокса As New Dictionary(Of String, String) From {
        {ColumnNames.Roll_AllyClan, "Союзники"},
        {ColumnNames.Roll_EnemyClan, "Противники"},
        {ColumnNames.ResultWN8, "WN8"},
        {ColumnNames.ResultEfficiency, "EFF"}}

    ''' <summary>
    ''' Columns of the checkboxes that a new collection window or the reset button hides: the
    ''' hidden group "Прочее", the parts of the date and the other forms of the version.
    ''' </summary>
    Private ReadOnly СкрытыеПоУмолчанию As New List(Of String) From {
        ColumnNames.AuthorWgId, ColumnNames.Roll_Map, ColumnNames.Roll_Vehicle,
        ColumnNames.Roll_Date, ColumnNames.Roll_Month, ColumnNames.Roll_Year,
        ColumnNames.Roll_VersionTwoDots, ColumnNames.Roll_VersionOnlyBuild}

    ''' <summary>
    ''' Modes that give no awards, where the award columns stay empty.
    ''' </summary>
    Private ReadOnly РежимыБезНаград As New List(Of String) From {
        СписокРежимов.ТренировочныйБой, СписокРежимов.УчебныйБой, СписокРежимов.БоевоеОбучение,
        СписокРежимов.УчебныйПолигон, СписокРежимов.Полигон}

    Public Sub Load_ColumnVisibles()
        ЧекБоксыСтолбцов = New Dictionary(Of CheckBox, String) From {
            {CheckBox_Игрок, ColumnNames.AuthorName}, {CheckBox_Клан, ColumnNames.AuthorClan},
            {CheckBox_КластерИгрока, ColumnNames.AuthorCluster}, {CheckBox_AuthorInSquad, ColumnNames.AuthorInSquad},
            {CheckBox_WgId, ColumnNames.AuthorWgId},
            {CheckBox_Roll_VersionWithoutBuild, ColumnNames.Roll_VersionWithoutBuild},
            {CheckBox_Roll_VersionTwoDots, ColumnNames.Roll_VersionTwoDots},
            {CheckBox_Roll_VersionOnlyBuild, ColumnNames.Roll_VersionOnlyBuild},
            {CheckBox_Сервер, ColumnNames.Roll_Server}, {CheckBox_КластерСервера, ColumnNames.Roll_Cluster},
            {CheckBox_Полный, ColumnNames.Roll_Ended},
            {CheckBox_Дата, ColumnNames.Roll_DateTime}, {CheckBox_День, ColumnNames.Roll_Date},
            {CheckBox_Месяц, ColumnNames.Roll_Month}, {CheckBox_Год, ColumnNames.Roll_Year},
            {CheckBox_Режим, ColumnNames.Roll_GameMode}, {CheckBox_ВидБоя, ColumnNames.Roll_BattleType},
            {CheckBox_УровеньБоя, ColumnNames.Roll_Level},
            {CheckBox_Карта, ColumnNames.Roll_MapRu}, {CheckBox_КодКарты, ColumnNames.Roll_Map},
            {CheckBox_Машина, ColumnNames.Roll_VehicleName}, {CheckBox_КодМашины, ColumnNames.Roll_Vehicle},
            {CheckBox_Тип, ColumnNames.Roll_VehicleType}, {CheckBox_Уровень, ColumnNames.Roll_VehicleLevel},
            {CheckBox_Нация, ColumnNames.Roll_VehicleNation},
            {CheckBox_Результат, ColumnNames.Roll_BattleResult}, {CheckBox_Счёт, ColumnNames.Roll_BattleScore},
            {CheckBox_Время, ColumnNames.Roll_BattleLen},
            {CheckBox_Фраги, ColumnNames.ResultFrags}, {CheckBox_Урон, ColumnNames.ResultDamage},
            {CheckBox_Насвет, ColumnNames.ResultAssistRadio}, {CheckBox_Гусли, ColumnNames.ResultAssistTracks},
            {CheckBox_Стан, ColumnNames.ResultAssistStun}, {CheckBox_Засвечено, ColumnNames.ResultSpotted},
            {CheckBox_Заблокировано, ColumnNames.ResultDamageBlock},
            {CheckBox_Наград, ColumnNames.ResultAchievmentsCount}, {CheckBox_Слентой, ColumnNames.ResultAchievmentsWithYellowRibbon},
            {CheckBox_Опыт, ColumnNames.ResultFullXp}, {CheckBox_ЧистыйОпыт, ColumnNames.ResultCleanXp},
            {CheckBox_Доход, ColumnNames.ResultCleanMoney}, {CheckBox_Боны, ColumnNames.ResultCrystal},
            {CheckBox_Голда, ColumnNames.ResultGold},
            {CheckBox_Классность, ColumnNames.ResultMarksOfMastery}, {CheckBox_Отметка, ColumnNames.ResultMarksOnGun},
            {CheckBox_УронКотметке, ColumnNames.ResultAssistForMarks}}
        If File.Exists(ColumnsFile) Then
            ВидимыеСтолбцы = New HashSet(Of String)(File.ReadAllLines(ColumnsFile))
        Else
            ВидимыеСтолбцы = СтолбцыПоУмолчанию()
        End If
    End Sub

    Private Function СтолбцыПоУмолчанию() As HashSet(Of String)
        Return New HashSet(Of String)(ЧекБоксыСтолбцов.Values.Except(СкрытыеПоУмолчанию))
    End Function

    ''' <summary>
    ''' Puts the checkboxes in line with the visible columns (their CheckedChanged does nothing
    ''' meanwhile) and applies the columns to the grid.
    ''' </summary>
    Public Sub ПереключитьЧекБоксыВидимостиСтолбцов()
        ИдётВключениеЧекбоксов = True
        For Each пара In ЧекБоксыСтолбцов
            пара.Key.Checked = ВидимыеСтолбцы.Contains(пара.Value)
        Next
        ИдётВключениеЧекбоксов = False
        НастроитьСтолбцыГрида()
    End Sub

    ''' <summary>
    ''' Visibility, header, width and alignment of every grid column from the column traits.
    ''' </summary>
    Private Sub НастроитьСтолбцыГрида()
        For Each столбец As DataGridViewColumn In DGV.Columns
            Dim имя As String = столбец.DataPropertyName
            Dim чекБокс = ЧекБоксыСтолбцов.FirstOrDefault(Function(п) п.Value = имя).Key
            If чекБокс IsNot Nothing Then
                столбец.Visible = ВидимыеСтолбцы.Contains(имя)
                столбец.HeaderText = чекБокс.Text
            Else
                столбец.Visible = СтолбцыБезЧекБокса.ContainsKey(имя)
                If столбец.Visible Then столбец.HeaderText = СтолбцыБезЧекБокса(имя)
            End If
            If FixedWidthForColumns.ContainsKey(имя) Then
                столбец.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                столбец.Width = FixedWidthForColumns(имя)
            Else
                столбец.AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            End If
            If ЦентрированныеСтолбцы.Contains(имя) Then
                столбец.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ElseIf ЧисловыеСтолбцы.Contains(имя) Then
                столбец.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
    End Sub

    Private Sub CheckBox_Столбец_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_AuthorInSquad.CheckedChanged, CheckBox_Roll_VersionOnlyBuild.CheckedChanged, CheckBox_Roll_VersionTwoDots.CheckedChanged, CheckBox_Roll_VersionWithoutBuild.CheckedChanged, CheckBox_WgId.CheckedChanged, CheckBox_Боны.CheckedChanged, CheckBox_ВидБоя.CheckedChanged, CheckBox_Время.CheckedChanged, CheckBox_Год.CheckedChanged, CheckBox_Голда.CheckedChanged, CheckBox_Гусли.CheckedChanged, CheckBox_Дата.CheckedChanged, CheckBox_День.CheckedChanged, CheckBox_Доход.CheckedChanged, CheckBox_Заблокировано.CheckedChanged, CheckBox_Засвечено.CheckedChanged, CheckBox_Игрок.CheckedChanged, CheckBox_Карта.CheckedChanged, CheckBox_Клан.CheckedChanged, CheckBox_Классность.CheckedChanged, CheckBox_КластерИгрока.CheckedChanged, CheckBox_КластерСервера.CheckedChanged, CheckBox_КодКарты.CheckedChanged, CheckBox_КодМашины.CheckedChanged, CheckBox_Машина.CheckedChanged, CheckBox_Месяц.CheckedChanged, CheckBox_Наград.CheckedChanged, CheckBox_Насвет.CheckedChanged, CheckBox_Нация.CheckedChanged, CheckBox_Опыт.CheckedChanged, CheckBox_Отметка.CheckedChanged, CheckBox_Полный.CheckedChanged, CheckBox_Режим.CheckedChanged, CheckBox_Результат.CheckedChanged, CheckBox_Сервер.CheckedChanged, CheckBox_Слентой.CheckedChanged, CheckBox_Стан.CheckedChanged, CheckBox_Счёт.CheckedChanged, CheckBox_Тип.CheckedChanged, CheckBox_Уровень.CheckedChanged, CheckBox_УровеньБоя.CheckedChanged, CheckBox_Урон.CheckedChanged, CheckBox_УронКотметке.CheckedChanged, CheckBox_Фраги.CheckedChanged, CheckBox_ЧистыйОпыт.CheckedChanged
        If ИдётВключениеЧекбоксов Then Exit Sub
        Dim чекБокс As CheckBox = sender
        If чекБокс.Checked Then
            ВидимыеСтолбцы.Add(ЧекБоксыСтолбцов(чекБокс))
        Else
            ВидимыеСтолбцы.Remove(ЧекБоксыСтолбцов(чекБокс))
        End If
        File.WriteAllLines(ColumnsFile, ВидимыеСтолбцы)
        НастроитьСтолбцыГрида()
    End Sub

    Private Sub Button_ResetToDefault_Click(sender As Object, e As EventArgs) Handles Button_ResetToDefault.Click
        ВидимыеСтолбцы = СтолбцыПоУмолчанию()
        File.WriteAllLines(ColumnsFile, ВидимыеСтолбцы)
        ПереключитьЧекБоксыВидимостиСтолбцов()
    End Sub

    ''' <summary>
    ''' A random-battles-only column stays empty in the rows of other modes, an award column in
    ''' the rows of modes without awards.
    ''' </summary>
    Private Sub DGV_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DGV.CellFormatting
        If e.RowIndex < 0 Then Exit Sub
        Dim имя As String = DGV.Columns(e.ColumnIndex).DataPropertyName
        Dim строка As DataRowView = DGV.Rows(e.RowIndex).DataBoundItem
        If (СтолбцыТолькоДляСлучайныхБоёв.Contains(имя) AndAlso Not CBool(строка(ColumnNames.Roll_FromRandomMode))) OrElse
           (СтолбцыТолькоДляРежимовСНаградами.Contains(имя) AndAlso РежимыБезНаград.Contains(CStr(строка(ColumnNames.Roll_GameMode)))) Then
            e.Value = ""
            e.FormattingApplied = True
        End If
    End Sub

    ''' <summary>
    ''' Binds the table to the grid, newest battle first, with the column settings.
    ''' </summary>
    Private Sub ПоказатьТаблицу(ByVal Таблица As DataTable)
        Таблица.DefaultView.Sort = ColumnNames.Roll_DateToInt & " DESC"
        DGV.DataSource = Таблица
        НастроитьСтолбцыГрида()
    End Sub

#End Region

#Region "Древо"

    ''' <summary>
    ''' Builds the tree in TempNode: all replays, then by mode, vehicle tier and vehicle; each node
    ''' shows its row count and keeps its row filter in Tag. Runs off the UI thread.
    ''' </summary>
    Private Sub ПостроитьДерево()
        NodeType_Level1 = ColumnNames.Roll_GameMode
        NodeType_Level2 = ColumnNames.Roll_VehicleLevel
        NodeType_Level3 = ColumnNames.Roll_VehicleName
        TempNode = New TreeNode("Все реплеи (" & VirTable.Rows.Count & ")") With {.Tag = ""}
        ДобавитьУзлы(TempNode, VirTable.Rows.Cast(Of DataRow)(), {NodeType_Level1, NodeType_Level2, NodeType_Level3}, 0)
    End Sub

    Private Sub ДобавитьУзлы(ByVal Узел As TreeNode, ByVal Строки As IEnumerable(Of DataRow), ByVal Уровни As String(), ByVal Уровень As Integer)
        If Уровень = Уровни.Length Then Exit Sub
        Dim столбец As String = Уровни(Уровень)
        For Each группа In Строки.GroupBy(Function(r) CStr(r(столбец))).OrderBy(Function(g) Val(g.Key)).ThenBy(Function(g) g.Key)
            Dim условие As String = УсловиеРавенства(столбец, {группа.Key})
            If Узел.Tag <> "" Then условие = Узел.Tag & " AND " & условие
            Dim новый As New TreeNode(If(группа.Key = "", "?", группа.Key) & " (" & группа.Count() & ")") With {.Tag = условие}
            Узел.Nodes.Add(новый)
            ДобавитьУзлы(новый, группа, Уровни, Уровень + 1)
        Next
    End Sub

    ''' <summary>
    ''' Puts the built tree into TreeView1; the node of the current tree filter stays selected if the
    ''' new tree has it, otherwise the filter goes back to all replays.
    ''' </summary>
    Private Sub ПоказатьДерево()
        ИдётПереключениеНоды = True
        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add(TempNode)
        TempNode.Expand()
        Dim выбранный As TreeNode = НайтиУзел(TempNode, TreeFilter)
        If выбранный Is Nothing Then
            выбранный = TempNode
            TreeFilter = ""
        End If
        TreeView1.SelectedNode = выбранный
        ИдётПереключениеНоды = False
    End Sub

    Private Function НайтиУзел(ByVal Узел As TreeNode, ByVal Условие As String) As TreeNode
        If Узел.Tag = Условие Then Return Узел
        For Each дочерний As TreeNode In Узел.Nodes
            Dim найден = НайтиУзел(дочерний, Условие)
            If найден IsNot Nothing Then Return найден
        Next
        Return Nothing
    End Function

    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        If ИдётПереключениеНоды Then Exit Sub
        TreeFilter = e.Node.Tag
        ЗаполнитьДатыБоёв(False)
    End Sub

#End Region

#Region "Фильтры строк"

    ''' <summary>
    ''' Values of the "=" filter of each column, so ComboBox1 can add one more (an OR branch).
    ''' </summary>
    Private РавенстваСтолбцов As New Dictionary(Of String, List(Of String))
    Private РавенстваИзбранного As New Dictionary(Of String, List(Of String))
    Private Const ВысотаСпискаФильтров As Integer = 19

    Private Function ТаблицаВГриде() As DataTable
        Return If(FavouritesNowInGrid, FavouritesGrid, VirTable)
    End Function

    Private Function ТекущиеФильтры() As Dictionary(Of String, String)
        Return If(FavouritesNowInGrid, FavouritesFilterList, FilterList)
    End Function

    Private Function ТекущиеРавенства() As Dictionary(Of String, List(Of String))
        Return If(FavouritesNowInGrid, РавенстваИзбранного, РавенстваСтолбцов)
    End Function

    Private Shared Function УсловиеРавенства(ByVal Столбец As String, ByVal Значения As IEnumerable(Of String)) As String
        Return "(" & String.Join(" OR ", Значения.Select(Function(з) "[" & Столбец & "] = '" & з.Replace("'", "''") & "'")) & ")"
    End Function

    Private Function ЗаголовокСтолбца(ByVal Столбец As String) As String
        Return DGV.Columns(Столбец).HeaderText
    End Function

    ''' <summary>
    ''' The row filter of the tree node (the collection only), the filters and, unless left out,
    ''' the battle day.
    ''' </summary>
    Private Function ОбщийФильтр(ByVal СДнёмБоёв As Boolean) As String
        Dim части As New List(Of String)
        If Not FavouritesNowInGrid AndAlso TreeFilter <> "" Then части.Add(TreeFilter)
        части.AddRange(ТекущиеФильтры().Values)
        If СДнёмБоёв AndAlso ВключенФильтрПоДнямБоёв Then
            части.Add(If(ЭтоМесяцыАНеДни, УсловиеРавенства(ColumnNames.Roll_Month, {ТекущийМесяцБоёв}), УсловиеРавенства(ColumnNames.Roll_Date, {ТекущаяДатаБоёв})))
        End If
        Return String.Join(" AND ", части)
    End Function

    ''' <summary>
    ''' Applies the whole row filter to the grid's table, lists the filters, shows the row count and
    ''' recounts the ∑ window if it is open.
    ''' </summary>
    Private Sub ПрименитьФильтр()
        ТаблицаВГриде().DefaultView.RowFilter = ОбщийФильтр(True)
        CheckedListBox_Filters.Items.Clear()
        For Each имя In ТекущиеФильтры().Keys
            CheckedListBox_Filters.Items.Add(имя, True)
        Next
        Button_NoFilter.Enabled = ОбщийФильтр(True) <> ""
        Label_ПоказаноСтрок.Text = ТаблицаВГриде().DefaultView.Count
        If Frm_SummaryAndAverage.Visible Then CalculateAverageSummary()
    End Sub

    Private Sub ДобавитьФильтр(ByVal Имя As String, ByVal Условие As String)
        If SelectedColumnName = "" OrElse ТекущиеФильтры().ContainsKey(Имя) Then Exit Sub
        ТекущиеФильтры().Add(Имя, Условие)
        ЗаполнитьДатыБоёв(False)
        ИзменилсяВыборЯчейки()
    End Sub

    ''' <summary>
    ''' Leaves the rows whose value in the selected column equals the selected cell's.
    ''' </summary>
    Public Sub ДобавитьФильтрПлюс()
        If SelectedColumnName = "" OrElse ТекущиеРавенства().ContainsKey(SelectedColumnName) Then Exit Sub
        ТекущиеРавенства().Add(SelectedColumnName, New List(Of String) From {prevCellValue})
        ДобавитьФильтр(ИмяРавенства(SelectedColumnName), УсловиеРавенства(SelectedColumnName, {prevCellValue}))
    End Sub

    Private Function ИмяРавенства(ByVal Столбец As String) As String
        Return ЗаголовокСтолбца(Столбец) & " = " & String.Join(" или ", ТекущиеРавенства()(Столбец))
    End Function

    ''' <summary>
    ''' Leaves out the rows whose value in the selected column equals the selected cell's.
    ''' </summary>
    Public Sub ДобавитьФильтрМинус()
        If SelectedColumnName = "" Then Exit Sub
        ДобавитьФильтр(ЗаголовокСтолбца(SelectedColumnName) & " ≠ " & prevCellValue, "([" & SelectedColumnName & "] <> '" & prevCellValue.Replace("'", "''") & "')")
    End Sub

    ''' <summary>
    ''' Drops the filters and the tree filter; Button_NoFilter then switches off the battle day.
    ''' </summary>
    Public Sub СбросФильтра()
        ТекущиеФильтры().Clear()
        ТекущиеРавенства().Clear()
        If Not FavouritesNowInGrid AndAlso TreeView1.Nodes.Count > 0 Then
            TreeFilter = ""
            ИдётПереключениеНоды = True
            TreeView1.SelectedNode = TreeView1.Nodes(0)
            ИдётПереключениеНоды = False
        End If
        ПрименитьФильтр()
        ИзменилсяВыборЯчейки()
    End Sub

    ''' <summary>
    ''' The current cell becomes the one the filter buttons act on. A column that has a "=" filter
    ''' already gets ComboBox1 in place of "Фильтр +", with the column's other values.
    ''' </summary>
    Public Sub ИзменилсяВыборЯчейки()
        Dim ячейка As DataGridViewCell = DGV.CurrentCell
        SelectedColumnName = If(ячейка Is Nothing, "", DGV.Columns(ячейка.ColumnIndex).DataPropertyName)
        prevCellValue = If(ячейка Is Nothing, "", CStr(ячейка.Value))
        Button_Filter.Enabled = ячейка IsNot Nothing
        Button_FilterMinus.Enabled = ячейка IsNot Nothing
        Dim равенство As Boolean = ТекущиеРавенства().ContainsKey(SelectedColumnName)
        ComboBox1.Visible = равенство
        Button_Filter.Visible = Not равенство
        If равенство AndAlso prevColumnName <> SelectedColumnName Then
            Dim есть = ТекущиеРавенства()(SelectedColumnName)
            ComboBox1.Items.Clear()
            ComboBox1.Items.Add(НачальнаяСтрокаКомбоБокса)
            ComboBox1.Items.AddRange(ТаблицаВГриде().Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).Select(Function(r) CStr(r(SelectedColumnName))).Distinct().Where(Function(з) Not есть.Contains(з)).OrderBy(Function(з) з).ToArray())
            ComboBox1.SelectedIndex = 0
        End If
        prevColumnName = If(равенство, SelectedColumnName, "")
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.SelectedIndex <= 0 Then Exit Sub
        Dim столбец As String = SelectedColumnName
        ТекущиеФильтры().Remove(ИмяРавенства(столбец))
        ТекущиеРавенства()(столбец).Add(CStr(ComboBox1.SelectedItem))
        ТекущиеФильтры().Add(ИмяРавенства(столбец), УсловиеРавенства(столбец, ТекущиеРавенства()(столбец)))
        prevColumnName = ""
        ЗаполнитьДатыБоёв(False)
        ИзменилсяВыборЯчейки()
    End Sub

    Private Sub DGV_CurrentCellChanged(sender As Object, e As EventArgs) Handles DGV.CurrentCellChanged
        ИзменилсяВыборЯчейки()
    End Sub

    ''' <summary>
    ''' The one-line list of filters opens upwards over the tree to show them all while the mouse
    ''' is over it.
    ''' </summary>
    Private Sub CheckedListBox_Filters_MouseEnter(sender As Object, e As EventArgs) Handles CheckedListBox_Filters.MouseEnter
        Dim низ As Integer = CheckedListBox_Filters.Bottom
        CheckedListBox_Filters.Height = Math.Max(ВысотаСпискаФильтров, CheckedListBox_Filters.Items.Count * CheckedListBox_Filters.ItemHeight + 4)
        CheckedListBox_Filters.Top = низ - CheckedListBox_Filters.Height
        CheckedListBox_Filters.BringToFront()
    End Sub

    Private Sub CheckedListBox_Filters_MouseLeave(sender As Object, e As EventArgs) Handles CheckedListBox_Filters.MouseLeave
        Dim низ As Integer = CheckedListBox_Filters.Bottom
        CheckedListBox_Filters.Height = ВысотаСпискаФильтров
        CheckedListBox_Filters.Top = низ - ВысотаСпискаФильтров
    End Sub

    Private Sub CheckedListBox_Filters_MouseMove(sender As Object, e As MouseEventArgs) Handles CheckedListBox_Filters.MouseMove
        Dim номер As Integer = CheckedListBox_Filters.IndexFromPoint(e.Location)
        If номер >= 0 AndAlso номер <> CheckedListBox_Filters.SelectedIndex Then CheckedListBox_Filters.SelectedIndex = номер
    End Sub

#End Region

#Region "Дни боёв"

    ''' <summary>
    ''' The battle days and months (dd.MM.yyyy, MM.yyyy) of the rows the filters leave without the
    ''' battle day, oldest first.
    ''' </summary>
    Private Sub СобратьДатыБоёв()
        Dim вид As New DataView(ТаблицаВГриде(), ОбщийФильтр(False), ColumnNames.Roll_DateToInt, DataViewRowState.CurrentRows)
        Dim строки = вид.Cast(Of DataRowView)().Where(Function(r) CStr(r(ColumnNames.Roll_Date)) <> "").ToList()
        ДатыБоёв = строки.Select(Function(r) CStr(r(ColumnNames.Roll_Date))).Distinct().ToList()
        МесяцыБоёв = строки.Select(Function(r) CStr(r(ColumnNames.Roll_Month))).Distinct().ToList()
    End Sub

    Private Function СписокДней() As List(Of String)
        Return If(ЭтоМесяцыАНеДни, МесяцыБоёв, ДатыБоёв)
    End Function

    ''' <summary>
    ''' Gathers the battle days again and applies the filter. The day filter is switched off after a
    ''' reset of the filters or when its day is no longer among them.
    ''' </summary>
    Public Sub ЗаполнитьДатыБоёв(ByVal ПослеСбросаФильтра As Boolean)
        СобратьДатыБоёв()
        ПоказатьДниБоёв(ПослеСбросаФильтра)
    End Sub

    ''' <summary>
    ''' The gathered battle days on the buttons, and the filter applied.
    ''' </summary>
    Private Sub ПоказатьДниБоёв(ByVal ПослеСбросаФильтра As Boolean)
        Dim текущий As String = If(ЭтоМесяцыАНеДни, ТекущийМесяцБоёв, ТекущаяДатаБоёв)
        If ПослеСбросаФильтра OrElse Not СписокДней().Contains(текущий) Then
            ВключенФильтрПоДнямБоёв = False
        End If
        If ВключенФильтрПоДнямБоёв Then
            ПоказатьДеньБоёв(текущий)
        Else
            ПоказатьКнопкиДней()
            ПрименитьФильтр()
        End If
    End Sub

    ''' <summary>
    ''' Shows the battles of one day (or month) of the list, with its neighbours on the buttons.
    ''' </summary>
    Private Sub ПоказатьДеньБоёв(ByVal День As String)
        Dim список = СписокДней()
        Dim номер As Integer = список.IndexOf(День)
        Dim предыдущий As String = If(номер > 0, список(номер - 1), "")
        Dim следующий As String = If(номер < список.Count - 1, список(номер + 1), "")
        If ЭтоМесяцыАНеДни Then
            ТекущийМесяцБоёв = День : ПредыдущийМесяцБоёв = предыдущий : СледующийМесяцБоёв = следующий
        Else
            ТекущаяДатаБоёв = День : ПредыдущаяДатаБоёв = предыдущий : СледующаяДатаБоёв = следующий
        End If
        ВключенФильтрПоДнямБоёв = True
        Label_CurrentDay.Text = День
        ПоказатьКнопкиДней()
        Button_PrevDay.Enabled = предыдущий <> ""
        Button_NextDay.Enabled = следующий <> ""
        ПрименитьФильтр()
    End Sub

    ''' <summary>
    ''' With the day filter on, the buttons "Сюда"/"Туда" and the day take the place of
    ''' "Показать последний день боёв".
    ''' </summary>
    Private Sub ПоказатьКнопкиДней()
        Button_LastBattleDay.Visible = Not ВключенФильтрПоДнямБоёв
        Button_LastBattleDay.Enabled = СписокДней().Count > 0
        Button_PrevDay.Visible = ВключенФильтрПоДнямБоёв
        Button_NextDay.Visible = ВключенФильтрПоДнямБоёв
        Label_CurrentDay.Visible = ВключенФильтрПоДнямБоёв
    End Sub

    Private Sub Button_LastBattleDay_Click(sender As Object, e As EventArgs) Handles Button_LastBattleDay.Click
        ПоказатьДеньБоёв(СписокДней().Last())
    End Sub

    Private Sub Button_PrevDay_Click(sender As Object, e As EventArgs) Handles Button_PrevDay.Click
        ПоказатьДеньБоёв(If(ЭтоМесяцыАНеДни, ПредыдущийМесяцБоёв, ПредыдущаяДатаБоёв))
    End Sub

    Private Sub Button_NextDay_Click(sender As Object, e As EventArgs) Handles Button_NextDay.Click
        ПоказатьДеньБоёв(If(ЭтоМесяцыАНеДни, СледующийМесяцБоёв, СледующаяДатаБоёв))
    End Sub

    ''' <summary>
    ''' A click on the day switches the day filter off.
    ''' </summary>
    Private Sub Label_CurrentDay_Click(sender As Object, e As EventArgs) Handles Label_CurrentDay.Click
        ЗаполнитьДатыБоёв(True)
    End Sub

    Private Sub Label_CurrentDay_MouseEnter(sender As Object, e As EventArgs) Handles Label_CurrentDay.MouseEnter, Label_FavouriteFolder.MouseEnter
        Dim надпись As Label = sender
        надпись.Cursor = Cursors.Hand
        надпись.ForeColor = Color.Firebrick
    End Sub

    Private Sub Label_CurrentDay_MouseLeave(sender As Object, e As EventArgs) Handles Label_CurrentDay.MouseLeave, Label_FavouriteFolder.MouseLeave
        Dim надпись As Label = sender
        надпись.ForeColor = SystemColors.ControlText
    End Sub

    ''' <summary>
    ''' Months in place of days; a day shown becomes its month, a month shown its last battle day.
    ''' </summary>
    Private Sub CheckBox_Месяцы_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Месяцы.CheckedChanged
        ЭтоМесяцыАНеДни = CheckBox_Месяцы.Checked
        GroupBox12.Text = If(ЭтоМесяцыАНеДни, "Один месяц боёв", "Один день боёв")
        Button_LastBattleDay.Text = If(ЭтоМесяцыАНеДни, "Показать последний месяц боёв", "Показать последний день боёв")
        If ВключенФильтрПоДнямБоёв Then
            If ЭтоМесяцыАНеДни Then
                ТекущийМесяцБоёв = Mid(ТекущаяДатаБоёв, 4)
            Else
                ТекущаяДатаБоёв = ДатыБоёв.Last(Function(д) д.EndsWith(ТекущийМесяцБоёв))
            End If
        End If
        ЗаполнитьДатыБоёв(False)
    End Sub

#End Region

#Region "Избранное"

    ''' <summary>
    ''' Replays of the favourites folder already read, by path.
    ''' </summary>
    Private ПрочитанноеИзбранное As New Dictionary(Of String, Cls_Mini_OneReplay)

    ''' <summary>
    ''' FAVFile holds the favourites folder; its replays fill FavouritesGrid.
    ''' </summary>
    Public Sub LoadFavouritesFromFile()
        If Not File.Exists(FAVFile) Then Exit Sub
        FavouriteFolder = File.ReadAllText(FAVFile).Trim()
        Label_FavouriteFolder.Text = FavouriteFolder
        Button_ShowInGrid.Enabled = True
        ЗаполнитьИзбранное()
    End Sub

    ''' <summary>
    ''' One row a replay file of the favourites folder. A file the collection index holds takes its
    ''' record, another one is read once.
    ''' </summary>
    Private Sub ЗаполнитьИзбранное()
        FavouritesGrid.Rows.Clear()
        For Each путь In НайтиРеплеи(New List(Of String) From {FavouriteFolder})
            Dim мини As Cls_Mini_OneReplay = Nothing
            If MiniReplay_Files.ContainsKey(путь) Then
                мини = MiniReplay_Datas(MiniReplay_Files(путь))
            ElseIf Not ПрочитанноеИзбранное.TryGetValue(путь, мини) Then
                ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForManager)
                мини = ThisReplay.MiniReplay
                ПрочитанноеИзбранное(путь) = мини
            End If
            If мини.MiniKey = "" Then Continue For
            Dim строка As DataRow = FavouritesGrid.NewRow()
            ЗаполнитьСтрокуТаблицыРеплеев(строка, мини, путь)
            FavouritesGrid.Rows.Add(строка)
        Next
    End Sub

    ''' <summary>
    ''' The favourites folder's replays in the grid, with the filters of the favourites.
    ''' </summary>
    Public Sub ShowFavouritesInGrid()
        ЗаполнитьИзбранное()
        FavouritesNowInGrid = True
        ПоказатьТаблицу(FavouritesGrid)
        ЗаполнитьДатыБоёв(False)
        ИзменилсяВыборЯчейки()
    End Sub

    ''' <summary>
    ''' The collection again in the grid, with its tree and filters.
    ''' </summary>
    Private Sub ПоказатьКоллекцию()
        FavouritesNowInGrid = False
        ПоказатьТаблицу(VirTable)
        ЗаполнитьДатыБоёв(False)
        ИзменилсяВыборЯчейки()
    End Sub

    ''' <summary>
    ''' Keeps the folder in FAVFile and reads its replays.
    ''' </summary>
    Public Sub ВыбратьПапкуИзбранного(ByVal Папка As String)
        File.WriteAllText(FAVFile, Папка)
        LoadFavouritesFromFile()
        If FavouritesNowInGrid Then ShowFavouritesInGrid()
    End Sub

    Private Sub Button_SelectFavouriteFolder_Click(sender As Object, e As EventArgs) Handles Button_SelectFavouriteFolder.Click
        If FBD.ShowDialog() = DialogResult.OK Then ВыбратьПапкуИзбранного(FBD.SelectedPath)
    End Sub

    Private Sub Button_ShowInGrid_Click(sender As Object, e As EventArgs) Handles Button_ShowInGrid.Click
        ShowFavouritesInGrid()
    End Sub

    Private Sub Label_FavouriteFolder_MouseClick(sender As Object, e As MouseEventArgs) Handles Label_FavouriteFolder.MouseClick
        If FavouriteFolder <> "" Then ОткрытьПапкуИлиСсылку(FavouriteFolder)
    End Sub

    ''' <summary>
    ''' "Избранное" shows the favourites in the grid, "Моя коллекция" the collection; while the
    ''' collection loads the tab stays.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1_AutoChangeIndex Then Exit Sub
        If ИдётЗагрузкаКоллекции Then
            TabControl1_AutoChangeIndex = True
            TabControl1.SelectedTab = If(FavouritesNowInGrid, TabPage_Fafourites, TabPage_MyCollection)
            TabControl1_AutoChangeIndex = False
        ElseIf TabControl1.SelectedTab Is TabPage_Fafourites Then
            ShowFavouritesInGrid()
        Else
            ПоказатьКоллекцию()
        End If
    End Sub

    ''' <summary>
    ''' While the collection loads the settings pages stay closed.
    ''' </summary>
    Private Sub TabControl2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl2.SelectedIndexChanged
        If TabControl2_AutoChangeIndex Then Exit Sub
        If ИдётЗагрузкаКоллекции Then
            TabControl2_AutoChangeIndex = True
            TabControl2.SelectedIndex = TabControl2_SelectedIndex
            TabControl2_AutoChangeIndex = False
        Else
            TabControl2_SelectedIndex = TabControl2.SelectedIndex
        End If
    End Sub

#End Region

End Class
