' Drives the replay manager form's right-click menu and its index maintenance buttons. A
' right-click on a cell makes that cell current and opens the menu, and every menu command then
' reads its file path from the current row or from all rows in DGV. The menu shows different items
' depending on FavouritesNowInGrid. Commands either copy replay files into FavouriteFolder,
' skipping names already there, or send files to the recycle bin and drop them from
' MiniReplay_Files and VirTable, or from FavouritesGrid, before refreshing. The index buttons each
' ask for confirmation, reset shared state in a fixed order and then call
' ЗапуститьИндексациюПапок.
Imports System.ComponentModel
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form

#Region "Переменные и их инициализация"





#End Region


#Region "Контекст меню"

    ''' <summary>
    ''' The menu items are shared by both grid modes, so each branch sets their visibility again. If
    ''' the grid has zero rows, neither Case matches and the delete-all item keeps whatever
    ''' visibility it had last time.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ContextMenuStrip1.Opening

        If FavouritesNowInGrid Then
            AddToFavouritesToolStripMenuItem.Visible = False
            AddAllToFavouritesToolStripMenuItem.Visible = False

            Select Case DGV.Rows.Count
                Case 1
                    DeleteAllInTableToolStripMenuItem.Visible = False
                Case > 1
                    DeleteAllInTableToolStripMenuItem.Visible = True
            End Select

            Exit Sub
        End If


        ' The favourites check compares only the file name. For example, D:\A\x.rec maps to
        ' FavouriteFolder\x.rec, so a different file with the same name in favourites counts as
        ' already added.
        Dim FileRshPath As String = DGV.Rows(DGV.CurrentCell.RowIndex).Cells(ColumnNames.FilePath).Value
        Dim NewFile As String = IO.Path.Combine(FavouriteFolder, New IO.FileInfo(FileRshPath).Name)

        Select Case File.Exists(NewFile)
            Case False
                AddToFavouritesToolStripMenuItem.Enabled = True
                AddToFavouritesToolStripMenuItem.Text = "Добавить этот реплей в Избранное"

            Case True
                AddToFavouritesToolStripMenuItem.Enabled = False
                AddToFavouritesToolStripMenuItem.Text = "Этот реплей уже в Избранном"
        End Select

        ' Visibility is reset here because the favourites branch hides this item, and that setting
        ' would otherwise carry over to the next opening.
        AddToFavouritesToolStripMenuItem.Visible = True

        Select Case DGV.Rows.Count
            Case 1
                DeleteAllInTableToolStripMenuItem.Visible = False
                AddAllToFavouritesToolStripMenuItem.Visible = False

            Case > 1
                DeleteAllInTableToolStripMenuItem.Visible = True
                AddAllToFavouritesToolStripMenuItem.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' The target path is built the same way as in the Opening handler. The existence check keeps
    ''' File.Copy, which is called without overwrite, from throwing when the name is already in
    ''' favourites.
    ''' </summary>
    Private Sub AddToFavouritesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddToFavouritesToolStripMenuItem.Click

        Dim SourceFile As String = DGV.Rows(DGV.CurrentCell.RowIndex).Cells(ColumnNames.FilePath).Value
        Dim NewFile As String = IO.Path.Combine(FavouriteFolder, New IO.FileInfo(SourceFile).Name)

        If Not File.Exists(NewFile) Then

            File.Copy(SourceFile, NewFile)

        End If

    End Sub

    Private Sub SeeInMainFormToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SeeInMainFormToolStripMenuItem.Click

        ОткрытьРеплейВГлавнойФорме(DGV.CurrentCell.RowIndex)

    End Sub

    Private Sub AddAllToFavouritesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddAllToFavouritesToolStripMenuItem.Click

        ' The row count is read before the dialog and drives both the message and the loop bounds.
        Dim CountMove As Integer = DGV.Rows.Count
        Dim Ques As String = "Добавить ВСЕ эти файлы (" & CountMove & ") в избранное?"
        If MsgBox(Ques, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            For x As Integer = 0 To CountMove - 1

                Dim SourceFile As String = DGV.Rows(x).Cells(ColumnNames.FilePath).Value
                Dim NewFile As String = IO.Path.Combine(FavouriteFolder, New IO.FileInfo(SourceFile).Name)

                ' Rows whose file is missing on disk are skipped. If two rows share a file name
                ' from different folders, only the first one is copied.
                If File.Exists(SourceFile) AndAlso Not File.Exists(NewFile) Then
                    File.Copy(SourceFile, NewFile)
                End If

            Next

        End If

    End Sub

    Private Sub DeleteThisOneToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteThisOneToolStripMenuItem.Click

        '•••••• УНИВЕРСАЛ ДЛЯ ВЫБРАННОГО ДАТАГРИДА ••••
        Dim CurrFile As String = DGV.Rows(DGV.CurrentCell.RowIndex).Cells(ColumnNames.FilePath).Value

        ' The prompt shows the full path, so the user can tell apart files that share a name.
        Dim Ques As String = CurrFile & vbNewLine & vbNewLine & "Удалить этот файл в корзину Windows?"

        If MsgBox(Ques, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            ' The mode decides which table is edited and which refresh follows: favourites are
            ' redrawn directly, and the collection is reloaded.
            If FavouritesNowInGrid Then

                DeleteFromFavourites(CurrFile)
                ShowFavouritesInGrid()

            Else

                DeleteFromProgram(CurrFile)
                ЗапуститьПереЗагрузкуКоллекции()

            End If

        End If

    End Sub

    ''' <summary>
    ''' The index entry and the table row are removed even when the file is already gone from disk.
    ''' NeedSaveFiles is set only if the index actually held the key.
    ''' </summary>
    Public Sub DeleteFromProgram(ByVal fileName As String)

        'Если есть у меня, то удаляю отсюда в корзину
        If File.Exists(fileName) Then
            УдалитьВКорзину(fileName)
        End If

        'удаляю из коллекции реплеев
        If MiniReplay_Files.ContainsKey(fileName) Then
            MiniReplay_Files.Remove(fileName)
            NeedSaveFiles = True
        End If

        ' Rows.Find matches the path against the table's primary key. When nothing is found it
        ' returns Nothing, IndexOf then gives -1, and the delete is skipped.
        Dim findRow As DataRow = VirTable.Rows.Find(fileName)
        Dim index As Integer = VirTable.Rows.IndexOf(findRow)
        If index > -1 Then
            'удаляю из виртуальной таблицы
            VirTable.Rows(index).Delete()
        End If

    End Sub

    ''' <summary>
    ''' Unlike DeleteFromProgram, this touches neither MiniReplay_Files nor NeedSaveFiles, only the
    ''' file on disk and FavouritesGrid.
    ''' </summary>
    Public Sub DeleteFromFavourites(ByVal fileName As String)

        'Если есть у меня, то удаляю отсюда в корзину
        If File.Exists(fileName) Then
            УдалитьВКорзину(fileName)
        End If

        Dim findRow As DataRow = FavouritesGrid.Rows.Find(fileName)
        Dim index As Integer = FavouritesGrid.Rows.IndexOf(findRow)
        If index > -1 Then
            'удаляю из таблицы избранного
            FavouritesGrid.Rows(index).Delete()
        End If

    End Sub


    ''' <summary>
    ''' All paths are gathered before any deletion starts, so the loop over DGV row indices finishes
    ''' before any table row is removed.
    ''' </summary>
    Private Sub DeleteAllInTableToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteAllInTableToolStripMenuItem.Click

        Dim CountMove As Integer = DGV.Rows.Count
        Dim Ques As String = "Удалить эти файлы (" & CountMove & ") в корзину Windows?"

        If MsgBox(Ques, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            Dim lst As New List(Of String)

            For x As Integer = 0 To CountMove - 1

                lst.Add(DGV.Rows(x).Cells(ColumnNames.FilePath).Value)

            Next


            If FavouritesNowInGrid Then

                DeleteAllSelectedFromFavourites(lst)

            Else

                DeleteAllSelectedFromCollection(lst)

            End If

        End If

    End Sub

    ''' <summary>
    ''' The reload runs once after the whole batch, not once per file as in the single-file delete.
    ''' </summary>
    Public Sub DeleteAllSelectedFromCollection(ByVal lst As List(Of String))

        For Each fileName As String In lst

            DeleteFromProgram(fileName)

        Next


        ЗапуститьПереЗагрузкуКоллекции()

    End Sub

    ''' <summary>
    ''' The favourites grid is redrawn once, after every file in the list has been processed.
    ''' </summary>
    Public Sub DeleteAllSelectedFromFavourites(ByVal lst As List(Of String))

        For Each fileName As String In lst

            DeleteFromFavourites(fileName)

        Next

        ShowFavouritesInGrid()

    End Sub

#End Region

#Region "Переиндексация"

    ''' <summary>
    ''' A click on a header cell arrives with index -1 and is ignored.
    ''' </summary>
    Private Sub DGV_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DGV.CellMouseDown

        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex = -1 Then Exit Sub

        If e.Button = MouseButtons.Right Then

            Dim CellOne As DataGridViewCell = CType(sender, DataGridView).Rows(e.RowIndex).Cells(e.ColumnIndex)
            ' The current cell is set before the menu is shown, so the Opening handler and every
            ' command act on the row that was clicked.
            DGV.CurrentCell = CellOne

            ИзменилсяВыборЯчейки()

            ' Cursor.Position is in screen coordinates; it is converted to DGV client coordinates
            ' because Show(control, point) expects them.
            Dim n As Point = DGV.PointToClient(Cursor.Position)
            ContextMenuStrip1.Show(DGV, n)

        End If

    End Sub

    Private Sub Button_UpdateIndex_Click(sender As Object, e As EventArgs) Handles Button_UpdateIndex.Click

        ReNewCollectionIndexByButton()

    End Sub

    Public Sub ReNewCollectionIndexByButton()

        Dim s As String = "Сейчас будут заново проверены все папки вашей коллекции. Если в папках будут найдены новые реплеи, то они будут добавлены в индекс. Несуществующие реплеи будут стёрты из индекса." & vbNewLine & vbNewLine & "Начать проверку?"

        ReNewCollectionIndex(s)

    End Sub

    ''' <summary>
    ''' Unlike ResetIndex and RescanCollection, this keeps MiniReplay_Datas and MiniReplay_Files, so
    ''' existing entries stay. Only FoldersIndex is rebuilt before indexing starts.
    ''' </summary>
    Public Sub ReNewCollectionIndex(ByVal quest As String)

        If MsgBox(quest, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            FoldersIndex = GetFoldersIndex()

            ' The integer 0 is implicitly converted to the text "0" while the new indexing runs.
            Label_ПоказаноСтрок.Text = 0

            ЗапуститьИндексациюПапок()

        End If

    End Sub

    Private Sub Button_ResetIndex_Click(sender As Object, e As EventArgs) Handles Button_ResetIndex.Click

        ResetIndex()

    End Sub

    ''' <summary>
    ''' This differs from RescanCollection only in clearing FoldersWithReplays, which happens before
    ''' GetFoldersIndex is called.
    ''' </summary>
    Public Sub ResetIndex()


        Dim meg As String = "Сейчас будет полностью очищен список папок вашей коллеции и полностью стёрт индекс реплеев, хранящихся в этих папках и в папке избранного." & vbNewLine & vbNewLine &
        "Обратите внимание: сами папки и реплеи останутся на своих местах на жестком диске, удаляется только информация о них из программы." & vbNewLine & vbNewLine &
        "Очистить индекс и список папок с реплеями?"

        If MsgBox(meg, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            ResetMyCollection()

            FoldersWithReplays.Rows.Clear()
            FoldersIndex = GetFoldersIndex()

            ' Both replay dictionaries are emptied before ЗапуститьИндексациюПапок, so indexing
            ' starts from an empty index.
            MiniReplay_Datas.Clear()
            MiniReplay_Files.Clear()

            Label_ПоказаноСтрок.Text = 0

            ЗапуститьИндексациюПапок()

        End If

    End Sub

    Private Sub Button_RescanCollection_Click(sender As Object, e As EventArgs) Handles Button_RescanCollection.Click

        RescanCollection()

    End Sub

    ''' <summary>
    ''' This follows the same steps as ResetIndex but leaves the rows of FoldersWithReplays in
    ''' place.
    ''' </summary>
    Public Sub RescanCollection()

        Dim meg As String = "Индекс вашей коллекции реплеев сейчас будет полностью стёрт и создан заново." & vbNewLine & vbNewLine &
        "Обратите внимание: сами папки и реплеи останутся на своих местах на жестком диске, стирается только информация о них из программы." & vbNewLine & vbNewLine &
        "Приступить к переидексации вашей коллекции?"


        If MsgBox(meg, MsgBoxStyle.YesNo, frm_UI_Main.программаИмяВерсия) = MsgBoxResult.Yes Then

            ResetMyCollection()

            FoldersIndex = GetFoldersIndex()

            MiniReplay_Datas.Clear()
            MiniReplay_Files.Clear()

            Label_ПоказаноСтрок.Text = 0

            ЗапуститьИндексациюПапок()

        End If

    End Sub

    Private Sub Button_Сумма_Click(sender As Object, e As EventArgs) Handles Button_Сумма.Click

        ПоказатьСкрытьСуммы()

    End Sub

    Public Sub ПоказатьСкрытьСуммы()


        ' This toggles the summary window. CalculateAverageSummary runs after Show and TopMost, so
        ' the figures are computed again each time the window is opened.
        Select Case Frm_SummaryAndAverage.Visible
            Case False
                Frm_SummaryAndAverage.Show()
                Frm_SummaryAndAverage.TopMost = True
                CalculateAverageSummary()

            Case True
                Frm_SummaryAndAverage.Close()
        End Select

    End Sub

#End Region

End Class
