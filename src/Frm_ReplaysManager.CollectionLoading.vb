Imports System.ComponentModel
Imports System.IO

Partial Public Class Frm_ReplaysManager

    'В этом классе будет только код:
    '        часть6. загрузка коллекции, фильтры, избранное, индексация и строки таблицы сумм.

    ''' <summary>
    ''' Set while the collection is being scanned or loaded into the window.
    ''' </summary>
    Friend ИдётЗагрузкаКоллекции As Boolean = False

#Region "Загрузка и сохранение"

    ''' <summary>
    ''' The folder list: one column, read from FoldersFile (one folder a line) and bound to DGV_Folders.
    ''' </summary>
    Public Sub НастроитьТаблицуПапок()
        FoldersWithReplays.Columns.Add(FWR_name, GetType(String))
        If File.Exists(FoldersFile) Then
            For Each папка In File.ReadAllLines(FoldersFile)
                FoldersWithReplays.Rows.Add(папка)
            Next
        End If
        DGV_Folders.DataSource = FoldersWithReplays
        Label_DropHere.Visible = (FoldersWithReplays.Rows.Count = 0)
        FoldersIndex = GetFoldersIndex()
    End Sub

    ''' <summary>
    ''' True when there is a saved collection index to load into the window.
    ''' </summary>
    Public Function ЕстьДанныеРеплеевДляЗагрузки() As Boolean
        Return File.Exists(ФайлИндексаФайлов) OrElse MiniReplay_Files.Count > 0
    End Function

    ''' <summary>
    ''' Shows the filled table in the grid. After the first load of the window the folders are
    ''' checked for replays the index does not know yet.
    ''' </summary>
    Public Sub ЗавершитьЗагрузку()
        Timer_ЗагрузкиКоллекции.Stop()
        ' Without an index to load no worker built the tree.
        If Not ИдётЗагрузкаКоллекции Then ПостроитьДерево()
        ПоказатьДерево()
        ПоказатьТаблицу(ТаблицаВГриде())
        DGV.Visible = True
        ПоказатьДниБоёв(False)
        ОтобразитьРазмерИндекса()
        ИдётЗагрузкаКоллекции = False
        If КоллекцияЕщёНеЗагружена AndAlso FoldersWithReplays.Rows.Count > 0 Then
            FoldersForChecks = ПапкиКоллекции()
            BW_AutoCheckForNewFiles.RunWorkerAsync()
        End If
        КоллекцияЕщёНеЗагружена = False
    End Sub

    ''' <summary>
    ''' Writes both parts of the index and the folder list.
    ''' </summary>
    Public Sub SaveData()
        Save_MiniReplay_Files_ToFile()
        Save_MiniReplay_Datas_ToFile()
        СохранитьСписокПапок()
        NeedSaveFiles = False
        NeedSaveData = False
    End Sub

    ''' <summary>
    ''' Fills one row of a collection table from the replay MiniKey (MiniReplay_Datas) found in the
    ''' file FilePath. MiniReplay_Files maps a path to a MiniKey, so НаполнитьТаблицу passes the
    ''' dictionary value (the MiniKey) first and the dictionary key (the path) second.
    ''' The columns named like a Cls_Mini_OneReplay property take its value, an empty text being 0
    ''' in a number column; the day, month and year come from Roll_DateTime.
    ''' </summary>
    Public Sub ЗаполнитьСтрокуТаблицыРеплеев(ByVal Row As DataRow, ByVal MiniKey As String, ByVal FilePath As String)
        ЗаполнитьСтрокуТаблицыРеплеев(Row, MiniReplay_Datas(MiniKey), FilePath)
    End Sub

    Public Sub ЗаполнитьСтрокуТаблицыРеплеев(ByVal Row As DataRow, ByVal мини As Cls_Mini_OneReplay, ByVal FilePath As String)
        For Each столбец As DataColumn In Row.Table.Columns
            Dim свойство = GetType(Cls_Mini_OneReplay).GetProperty(столбец.ColumnName)
            If свойство Is Nothing Then Continue For
            Dim значение As Object = свойство.GetValue(мини)
            If столбец.DataType IsNot GetType(String) AndAlso значение.ToString() = "" Then значение = 0
            Row(столбец) = значение
        Next
        Row(ColumnNames.FilePath) = FilePath
        Row(ColumnNames.Roll_DateToInt) = мини.Roll_DateTimeToInt()
        Dim дата As Date = If(мини.Roll_DateTime = "", Nothing, Convert.ToDateTime(мини.Roll_DateTime))
        Row(ColumnNames.Roll_Date) = If(мини.Roll_DateTime = "", "", дата.ToString("dd.MM.yyyy"))
        Row(ColumnNames.Roll_Month) = If(мини.Roll_DateTime = "", "", дата.ToString("MM.yyyy"))
        Row(ColumnNames.Roll_Year) = If(мини.Roll_DateTime = "", "", дата.ToString("yyyy"))
    End Sub

    ''' <summary>
    ''' Reloads the collection from the index into the window. The grid lets the table go while
    ''' the worker refills it.
    ''' </summary>
    Public Sub ЗапуститьПереЗагрузкуКоллекции()
        DGV.DataSource = Nothing
        ИдётЗагрузкаКоллекции = True
        Timer_Loading.Start()
    End Sub

    Private Sub Timer_Loading_Tick(sender As Object, e As EventArgs) Handles Timer_Loading.Tick
        Timer_Loading.Stop()
        DGV.Visible = False
        Timer_ЗагрузкиКоллекции.Start()
        BW_loadCollection.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The saved index is read once a window; later reloads take the index in memory.
    ''' </summary>
    Private Sub BW_loadCollection_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_loadCollection.DoWork
        If КоллекцияЕщёНеЗагружена Then
            Load_MiniReplay_Files_FromFile()
            Load_MiniReplay_Datas_FromFile()
        End If
        НаполнитьТаблицу()
    End Sub

    Private Sub BW_loadCollection_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_loadCollection.RunWorkerCompleted
        ОтобразитьРазмерИндекса()
        BW_LoadCollectionToUI.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Step 4: the tree and the battle dates of the filled table, shown by ЗавершитьЗагрузку.
    ''' </summary>
    Private Sub BW_LoadCollectionToUI_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_LoadCollectionToUI.DoWork
        MiniReplStatus.Operation = "Операция 4 из 4: Отображение коллекции"
        ПостроитьДерево()
        СобратьДатыБоёв()
    End Sub

    Private Sub BW_LoadCollectionToUI_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_LoadCollectionToUI.RunWorkerCompleted
        ЗавершитьЗагрузку()
    End Sub

    ''' <summary>
    ''' Draws the operation, the remaining time and the progress bar into statusPict and puts it in
    ''' the middle of the place of the hidden grid.
    ''' </summary>
    Private Sub Timer_ЗагрузкиКоллекции_Tick(sender As Object, e As EventArgs) Handles Timer_ЗагрузкиКоллекции.Tick
        If statusPict Is Nothing Then statusPict = New Bitmap(ширина, высота)
        Using g As Graphics = Graphics.FromImage(statusPict)
            g.FillRectangle(кистьФона, 0, 0, ширина, высота)
            g.DrawRectangle(ручкаРамки, 0, 0, ширина - 1, высота - 1)
            g.DrawString(MiniReplStatus.Operation & прогноз, шрифтНадписи, кистьНадписи, 8, 4)
            Dim полоса As New Rectangle(8, 28, ширина - 16, 14)
            ПрогрессБар.Нарисовать(g, полоса, MiniReplStatus.ProgressVal, MiniReplStatus.ProgressMax)
            Dim надпись As String = MiniReplStatus.ProgressVal & " / " & MiniReplStatus.ProgressMax
            g.DrawString(надпись, шрифтНадписи, кистьПроцентов, полоса.X + (полоса.Width - g.MeasureString(надпись, шрифтНадписи).Width) / 2, полоса.Y - 3)
        End Using
        Using g As Graphics = CreateGraphics()
            g.DrawImage(statusPict, DGV.Left + (DGV.Width - ширина) \ 2, DGV.Top + (DGV.Height - высота) \ 2)
        End Using
    End Sub

    Private Sub Frm_ReplaysManager_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The progress picture is drawn again at the new middle on the next tick.
        Invalidate()
    End Sub

#End Region

#Region "Папки коллекции"

    ''' <summary>
    ''' The folders of the list, in its order.
    ''' </summary>
    Private Function ПапкиКоллекции() As List(Of String)
        Return FoldersWithReplays.Rows.Cast(Of DataRow)().Where(Function(r) r.RowState <> DataRowState.Deleted).Select(Function(r) CStr(r(FWR_name))).ToList()
    End Function

    Private Sub СохранитьСписокПапок()
        File.WriteAllLines(FoldersFile, ПапкиКоллекции())
    End Sub

    ''' <summary>
    ''' Adds the folders that are not in the list yet and saves the list.
    ''' </summary>
    Public Sub ДобавитьПапкиКоллекции(ByVal папки As IEnumerable(Of String))
        Dim есть = ПапкиКоллекции()
        For Each папка In папки.Where(Function(п) Not есть.Contains(п))
            FoldersWithReplays.Rows.Add(папка)
        Next
        СохранитьСписокПапок()
    End Sub

    Private Sub DGV_Folders_DragEnter(sender As Object, e As DragEventArgs) Handles DGV_Folders.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub DGV_Folders_DragDrop(sender As Object, e As DragEventArgs) Handles DGV_Folders.DragDrop
        Dim папки = CType(e.Data.GetData(DataFormats.FileDrop), String()).Where(Function(п) Directory.Exists(п))
        ДобавитьПапкиКоллекции(папки)
        If FoldersIndex <> GetFoldersIndex() Then
            ReNewCollectionIndex("В список папок коллекции добавлены новые папки." & vbNewLine & vbNewLine & "Добавить их реплеи в индекс коллекции?")
        End If
    End Sub

    Private Sub DGV_Folders_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DGV_Folders.RowsRemoved
        Label_DropHere.Visible = (ПапкиКоллекции().Count = 0)
        If FoldersIndex <> GetFoldersIndex() Then СохранитьСписокПапок()
    End Sub

    Private Sub DGV_Folders_MouseDown(sender As Object, e As MouseEventArgs) Handles DGV_Folders.MouseDown
        ' The row under the cursor becomes the selected one, for Delete and the double click.
        Dim место = DGV_Folders.HitTest(e.X, e.Y)
        If место.RowIndex < 0 Then Exit Sub
        DGV_Folders.ClearSelection()
        DGV_Folders.Rows(место.RowIndex).Selected = True
    End Sub

    Private Sub DGV_Folders_DoubleClick(sender As Object, e As EventArgs) Handles DGV_Folders.DoubleClick
        If DGV_Folders.SelectedRows.Count = 0 Then Exit Sub
        ОткрытьПапкуИлиСсылку(CStr(DGV_Folders.SelectedRows(0).Cells(FWR_name).Value))
    End Sub

#End Region

#Region "Главная форма"

    ''' <summary>
    ''' Opens the replay of the given DGV row in the main window.
    ''' </summary>
    Public Sub ОткрытьРеплейВГлавнойФорме(ByVal RowIndex As Integer)
        frm_UI_Main.ОткрытьРеплей(CStr(DGV.Rows(RowIndex).Cells(ColumnNames.FilePath).Value))
        frm_UI_Main.Show()
        frm_UI_Main.Activate()
    End Sub

#End Region

#Region "Индексация"

    ''' <summary>
    ''' Text that stands for the current list of collection folders, kept in FoldersIndex.
    ''' </summary>
    Public Function GetFoldersIndex() As String
        Return String.Join(vbLf, ПапкиКоллекции())
    End Function

    ''' <summary>
    ''' Saves the folder list and starts the scan of its folders; the grid is hidden meanwhile.
    ''' </summary>
    Public Sub ЗапуститьИндексациюПапок()
        СохранитьСписокПапок()
        FoldersToScan = ПапкиКоллекции()
        ИдётЗагрузкаКоллекции = True
        DGV.Visible = False
        прогноз = ""
        lastVal = 0
        завершитьПрогноз = False
        ТаймерПрогноза.Start()
        Timer_ЗагрузкиКоллекции.Start()
        BW_ScanToCollection.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' The replay files (.wotreplay, .mtreplay in any letter case) in the folders and their
    ''' subfolders; a folder that is gone gives none.
    ''' </summary>
    Private Function НайтиРеплеи(ByVal папки As List(Of String)) As HashSet(Of String)
        Dim найдено As New HashSet(Of String)
        For Each папка In папки.Where(Function(п) Directory.Exists(п))
            найдено.UnionWith(Directory.GetFiles(папка, "*", SearchOption.AllDirectories).Where(Function(ф) {".wotreplay", ".mtreplay"}.Contains(LCase(Path.GetExtension(ф)))))
        Next
        Return найдено
    End Function

    ''' <summary>
    ''' A file of the folders that the index does not know, or that was written after the index was
    ''' saved, is read in ReadModes.ForManager; a file that gives no MiniKey (not a replay) stays
    ''' out. Files gone from the folders and replays no file holds any more leave the index.
    ''' </summary>
    Private Sub BW_ScanToCollection_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_ScanToCollection.DoWork
        MiniReplStatus.Operation = "Индексация: поиск реплеев в папках коллекции"
        MiniReplStatus.ProgressVal = 0
        MiniReplStatus.ProgressMax = 0
        Dim найдено = НайтиРеплеи(FoldersToScan)
        Dim времяИндекса As Date = File.GetLastWriteTime(ФайлИндексаФайлов)
        For Each путь In MiniReplay_Files.Keys.Where(Function(п) Not найдено.Contains(п)).ToList()
            MiniReplay_Files.Remove(путь)
        Next
        Dim читать = найдено.Where(Function(п) Not MiniReplay_Files.ContainsKey(п) OrElse File.GetLastWriteTime(п) > времяИндекса).ToList()

        MiniReplStatus.Operation = "Индексация: чтение реплеев"
        MiniReplStatus.ProgressMax = читать.Count
        startTics = GetTickCount()
        For Each путь In читать
            ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForManager)
            Dim мини As Cls_Mini_OneReplay = ThisReplay.MiniReplay
            MiniReplay_Files.Remove(путь)
            If мини.MiniKey <> "" Then
                MiniReplay_Files(путь) = мини.MiniKey
                MiniReplay_Datas(мини.MiniKey) = мини
            End If
            MiniReplStatus.ProgressVal += 1
        Next

        Dim нужные As New HashSet(Of String)(MiniReplay_Files.Values)
        For Each ключ In MiniReplay_Datas.Keys.Where(Function(к) Not нужные.Contains(к)).ToList()
            MiniReplay_Datas.Remove(ключ)
        Next
    End Sub

    Private Sub BW_ScanToCollection_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_ScanToCollection.RunWorkerCompleted
        завершитьПрогноз = True
        SaveData()
        ЗапуститьПереЗагрузкуКоллекции()
    End Sub

    ''' <summary>
    ''' The remaining time of the scan, from the time per replay read so far.
    ''' </summary>
    Private Sub ТаймерПрогноза_Tick(sender As Object, e As EventArgs) Handles ТаймерПрогноза.Tick
        If завершитьПрогноз Then
            ТаймерПрогноза.Stop()
            прогноз = ""
            Exit Sub
        End If
        Dim прочитано As Integer = MiniReplStatus.ProgressVal
        If прочитано <= 0 OrElse прочитано = lastVal Then Exit Sub
        lastVal = прочитано
        Dim осталось As Long = (GetTickCount() - startTics) * (MiniReplStatus.ProgressMax - прочитано) \ прочитано
        прогноз = ", осталось " & TimeSpan.FromMilliseconds(осталось).ToString("hh\:mm\:ss")
    End Sub

    ''' <summary>
    ''' Counts the files of the collection folders written after the index was saved that the index
    ''' does not know; HavingFilesChange tells whether known files were rewritten or are gone.
    ''' </summary>
    Private Sub BW_AutoCheckForNewFiles_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_AutoCheckForNewFiles.DoWork
        Dim найдено = НайтиРеплеи(FoldersForChecks)
        Dim времяИндекса As Date = File.GetLastWriteTime(ФайлИндексаФайлов)
        HavingFilesChange = MiniReplay_Files.Keys.Any(Function(п) Not найдено.Contains(п) OrElse File.GetLastWriteTime(п) > времяИндекса)
        e.Result = найдено.Where(Function(п) Not MiniReplay_Files.ContainsKey(п) AndAlso File.GetLastWriteTime(п) > времяИндекса).Count()
    End Sub

    Private Sub BW_AutoCheckForNewFiles_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_AutoCheckForNewFiles.RunWorkerCompleted
        Dim новых As Integer = e.Result
        If новых > 0 OrElse HavingFilesChange Then
            ReNewCollectionIndex("В папках вашей коллекции есть новые (" & новых & ") или изменённые реплеи." & vbNewLine & vbNewLine & "Обновить индекс коллекции?")
        End If
    End Sub

#End Region

#Region "Строки таблицы сумм"

    ''' <summary>
    ''' Average or percent for the ∑ table, in the current (ru-RU) culture: up to two decimals and
    ''' grouped digits, with "%" after a percent. 1234.5 gives "1 234,5"; 52.345 as a percent gives
    ''' "52,35%".
    ''' </summary>
    Public Function ДробноеВстроку(ByVal Value As Double, ByVal ЭтоПроцент As Boolean) As String
        Dim Result As String = Value.ToString("#,##0.##")
        If ЭтоПроцент Then Result &= "%"
        Return Result
    End Function

    ''' <summary>
    ''' Total for the ∑ table: a whole number with grouped digits after one space. 0 gives " 0",
    ''' which CalculateAverageSummary tests for; 1234567 gives " 1 234 567".
    ''' </summary>
    Public Function СуммуВСтроку(ByVal Value As Long) As String
        Return " " & Value.ToString("#,##0")
    End Function

    ''' <summary>
    ''' One cell of the ∑ table: a space, the text padded to Length, and a "|" border. With Вправо
    ''' the text is aligned right and keeps one space before the border, otherwise it is aligned
    ''' left. Every cell adds two characters, so a cell of Length a + s + 2 spans two cells of
    ''' Length a and s exactly.
    ''' </summary>
    Public Function ВыровнятьСтрокуВправоНаДлину(ByVal Text As String, ByVal Length As Integer, ByVal Вправо As Boolean) As String
        Dim Cell As String
        If Вправо Then
            Cell = Text.PadLeft(Length - 1) & " "
        Else
            Cell = Text.PadRight(Length)
        End If
        Return " " & Cell & "|"
    End Function

#End Region

End Class
