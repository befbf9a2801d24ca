' Partial setup for the replay collection form: loading and closing, the shared column schema, and
' filling the tables. On load the form prepares the cancel cursor, the folders grid and identical
' columns on VirTable, VirTableForSortCheck and FavouritesGrid. It then restores column visibility
' and favourites, and either starts Timer_Loading or finishes loading at once. НаполнитьТаблицу
' later fills the two virtual tables from MiniReplay_Files while reporting progress through
' MiniReplStatus. On closing, index data is written back only when the NeedSave flags are set.
Imports System.ComponentModel
Imports System.IO

Partial Public Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read-only wrappers over backing fields declared elsewhere in the partial class; the
    ''' properties can't be reassigned, but the returned list and dictionaries can still be changed
    ''' by callers.
    ''' </summary>
    Private ReadOnly Property ЧисловыеСтолбцы As List(Of String)
        Get
            Return _ЧисловыеСтолбцы
        End Get
    End Property
    Private ReadOnly Property ЦентрированныеСтолбцы As List(Of String)
        Get
            Return _ЦентрированныеСтолбцы
        End Get
    End Property
    Private ReadOnly Property СтолбцыТолькоДляСлучайныхБоёв As List(Of String)
        Get
            Return _СтолбцыТолькоДляСлучайныхБоёв
        End Get
    End Property
    ''' <summary>
    ''' Maps are keyed by string; their contents are filled outside this file.
    ''' </summary>
    Private ReadOnly Property FilterList As Dictionary(Of String, String)
        Get
            Return _FilterList
        End Get
    End Property
    Private ReadOnly Property FavouritesFilterList As Dictionary(Of String, String)
        Get
            Return _FavouritesFilterList
        End Get
    End Property
    Private ReadOnly Property FixedWidthForColumns As Dictionary(Of String, Integer)
        Get
            Return _FixedWidthForColumns
        End Get
    End Property


    Private Sub Frm_ReplaysManager_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ЗагрузкаФормы()
    End Sub
    Public Sub ЗагрузкаФормы()
        ' The caption joins the main form's program name/version text with this window's own
        ' title.
        Text = frm_UI_Main.программаИмяВерсияДата & " - Моя коллекция (бета-версия)"
        ' Making the grid the label's parent lets the Transparent back colour show the grid
        ' through the label; WinForms paints transparent controls with their parent's background.
        Label_DropHere.Parent = DGV_Folders
        Label_DropHere.BackColor = Color.Transparent
        TopMost = False
        ЗагрузитьКурсорОтмены()
        НастроитьТаблицуПапок()
        СоздатьСтолбцыТаблицы(VirTable)
        СоздатьСтолбцыТаблицы(VirTableForSortCheck)
        СоздатьСтолбцыТаблицы(FavouritesGrid)
        ' Column visibility is restored after the columns exist on all three tables, and before
        ' the checkboxes are synced to it.
        Load_ColumnVisibles()

        LoadFavouritesFromFile()
        ПереключитьЧекБоксыВидимостиСтолбцов()

        ' When replay data exists, the flag marks that a load is in progress and Timer_Loading
        ' carries the work on asynchronously; otherwise the load is completed directly.
        If ЕстьДанныеРеплеевДляЗагрузки() = True Then
            ИдётЗагрузкаКоллекции = True
            Timer_Loading.Start()
        Else
            ЗавершитьЗагрузку()
        End If
    End Sub
    Public Sub ЗагрузитьКурсорОтмены()
        ' Mono has no user32, so the cursor is read from the resource bytes; the empty placeholder
        ' gives the default cursor.
        Dim байты As Byte() = My.Resources.cancel_cur
        Cancel_cur = If(байты.Length > 0, New Cursor(New MemoryStream(байты)), Cursors.Default)
    End Sub

    Private Sub Frm_ReplaysManager_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ЗакрытиеФормы()
    End Sub
    Public Sub ЗакрытиеФормы()
        ' The wait cursor covers both saves and is reset afterwards, so a slow write shows as
        ' busy.
        Cursor = Cursors.WaitCursor
        ' Each save runs only when its dirty flag is set, so closing with no changes writes
        ' nothing.
        If NeedSaveFiles Then Save_MiniReplay_Files_ToFile()
        If NeedSaveData Then Save_MiniReplay_Datas_ToFile()
        Cursor = Cursors.Default
        ' The main form is brought back if it was hidden, and the summary window is closed along
        ' with this one.
        If frm_UI_Main.Visible = False Then frm_UI_Main.Show()
        If Frm_SummaryAndAverage.Visible = True Then Frm_SummaryAndAverage.Close()
    End Sub

    Private Sub Button_Save_Click(sender As Object, e As EventArgs) Handles Button_Save.Click
        SaveData()
    End Sub

    Private Sub Button_Load_Click(sender As Object, e As EventArgs) Handles Button_Load.Click
        ' Files are loaded before datas, and the size label is refreshed afterwards so it reflects
        ' both new counts.
        Load_MiniReplay_Files_FromFile()
        Load_MiniReplay_Datas_FromFile()
        ОтобразитьРазмерИндекса()
    End Sub
    Public Sub ОтобразитьРазмерИндекса()
        ' Shows the two index counts separately, because MiniReplay_Files and MiniReplay_Datas are
        ' separate collections.
        Label_IndexSize.Text = "Размер индекса коллекции: файлов - " & CStr(MiniReplay_Files.Count) & ", реплеев - " & CStr(MiniReplay_Datas.Count)
    End Sub

    Private Sub Button_Filter_Click(sender As Object, e As EventArgs) Handles Button_Filter.Click
        ДобавитьФильтрПлюс()
    End Sub

    Private Sub Button_NoFilter_Click(sender As Object, e As EventArgs) Handles Button_NoFilter.Click
        СбросФильтра()
        ЗаполнитьДатыБоёв(True)
    End Sub

    Private Sub Button_Open_Click(sender As Object, e As EventArgs) Handles Button_Open.Click
        ' The value is the row index in the DGV grid as currently displayed, not a position in the
        ' underlying table.
        Dim xIndex = DGV.CurrentCell.RowIndex
        ОткрытьРеплейВГлавнойФорме(xIndex)
    End Sub

    Private Sub Button_FilterMinus_Click(sender As Object, e As EventArgs) Handles Button_FilterMinus.Click
        ДобавитьФильтрМинус()
    End Sub

    ''' <summary>
    ''' Gives every table the same schema, so the same fill routine works for any of them.
    ''' </summary>
    Public Sub СоздатьСтолбцыТаблицы(ByRef MyTable As DataTable)
        ' Most descriptive fields are strings, while scores and counts are Int32 so that sorting
        ' and filtering on them compare numbers, not text.
        MyTable.Columns.Add(ColumnNames.Roll_DateTime, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Date, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Month, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Year, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VersionWithoutBuild, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VersionTwoDots, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VersionOnlyBuild, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.AuthorName, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.AuthorWgId, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.AuthorCluster, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Cluster, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Server, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.AuthorClan, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.AuthorInSquad, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Level, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_GameMode, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_BattleType, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_AllyClan, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_EnemyClan, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Ended, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_BattleResult, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_BattleLen, Type.GetType("System.String"))
        ' A second, numeric length column sits next to the string one, so duration can be sorted
        ' by seconds.
        MyTable.Columns.Add(ColumnNames.Roll_BattleLenSec, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.Roll_BattleScore, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Map, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_MapRu, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_Vehicle, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VehicleName, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VehicleType, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VehicleLevel, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.Roll_VehicleNation, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.ResultFrags, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultDamage, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAssistForMarks, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultDamageBlock, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAssistRadio, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAssistTracks, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAssistStun, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultSpotted, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultFullXp, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultCleanXp, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultCleanMoney, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultCrystal, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultGold, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAchievmentsCount, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultAchievmentsWithYellowRibbon, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.ResultMarksOnGun, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.ResultMarksOfMastery, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.MiniKey, Type.GetType("System.String"))
        MyTable.Columns.Add(ColumnNames.FilePath, Type.GetType("System.String"))
        ' The date as Int64, giving a sortable counterpart to the string date columns.
        MyTable.Columns.Add(ColumnNames.Roll_DateToInt, Type.GetType("System.Int64"))
        MyTable.Columns.Add(ColumnNames.ResultItsWin, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultCapturePoints, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultDroppedCapturePoints, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.RollTypeCompDescr, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultWN8, Type.GetType("System.Int32"))
        MyTable.Columns.Add(ColumnNames.ResultEfficiency, Type.GetType("System.Int32"))
        ' The one Boolean column; it marks random-mode battles.
        MyTable.Columns.Add(ColumnNames.Roll_FromRandomMode, Type.GetType("System.Boolean"))
        MyTable.Columns.Add(ColumnNames.AuthorIsAlive, Type.GetType("System.Int32"))

        ' FilePath is the primary key, so Rows.Add raises a ConstraintException if two rows share
        ' a path.
        MyTable.PrimaryKey = New DataColumn() {MyTable.Columns(ColumnNames.FilePath)}

    End Sub

    ''' <summary>
    ''' Rebuilds both virtual tables from scratch, with one row per MiniReplay_Files entry in each
    ''' table.
    ''' </summary>
    Public Sub НаполнитьТаблицу()

        ' Sets up progress reporting for this load step: the maximum is the number of index
        ' entries.
        MiniReplStatus.Operation = "Операция 3 из 4: Загрузка коллекции в программу"
        MiniReplStatus.ProgressVal = 0
        MiniReplStatus.ProgressMax = MiniReplay_Files.Count

        ' Rows and any active RowFilter are cleared on both tables, so a repeat fill never starts
        ' with stale rows or a hidden subset.
        VirTable.Rows.Clear()
        VirTable.DefaultView.RowFilter = Nothing
        VirTableForSortCheck.Rows.Clear()
        VirTableForSortCheck.DefaultView.RowFilter = Nothing
        For Each xMiniKey In MiniReplay_Files.Keys
            ' The counter is raised before the row is built. With 3 entries, ProgressVal goes 1,
            ' 2, 3 and ends equal to ProgressMax.
            MiniReplStatus.ProgressVal += 1
            ' Each table gets its own NewRow, because a DataRow belongs to the table that created
            ' it and can't be added to another.
            Dim NewRow_VirTable As DataRow = VirTable.NewRow
            Dim NewRow_VirTableForSortCheck As DataRow = VirTableForSortCheck.NewRow
            ' The file path comes from the key's entry; it becomes the primary key value for both
            ' new rows.
            Dim xFilePath = MiniReplay_Files(xMiniKey)
            ЗаполнитьСтрокуТаблицыРеплеев(NewRow_VirTable, xFilePath, xMiniKey)
            ' The two tables receive the same content, filled by the same routine with the same
            ' path and key.
            VirTable.Rows.Add(NewRow_VirTable)
            ЗаполнитьСтрокуТаблицыРеплеев(NewRow_VirTableForSortCheck, xFilePath, xMiniKey)
            VirTableForSortCheck.Rows.Add(NewRow_VirTableForSortCheck)
        Next
    End Sub

    Private Sub DGV_Folders_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DGV_Folders.RowsAdded
        ' The drop hint is shown only while the folders grid has no rows.
        Label_DropHere.Visible = (DGV_Folders.Rows.Count <= 0)
    End Sub

End Class
