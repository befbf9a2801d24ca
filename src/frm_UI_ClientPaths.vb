''' <summary>
''' Lets the user keep a list of folders that may hold game clients and shows, in a tree, the
''' clients found under them. The folder list lives in column 0 of DataGridView1 and is saved to and
''' read from the file ФайлПутейкКлиентам as one "|"-joined string. Every change to the list runs
''' the same chain: save the list, rerun НайтиКлиентыИгры, then rebuild the tree with
''' ПостроитьДрево. The flag РаботаСКлиентами2022 chooses between two tree builders and two
''' expand/collapse routines. Tree nodes store a client file path in Name; the right-click,
''' double-click and selection handlers use it to open its folder or replay in that client.
''' </summary>
Public Class frm_UI_ClientPaths

    ''' <summary>
    ''' Root index and child index of the first node found in arrTempPaths, set by
    ''' ПостроитьДрево_OLD; -1 means none, and the expand routines then select the first root.
    ''' </summary>
    Private rootGood As Integer = -1
    Private firstGood As Integer = -1
    ''' <summary>
    ''' Node under the pointer at the last mouse-down on the tree, read later by the right-click and
    ''' double-click handlers.
    ''' </summary>
    Dim MouseOverNode As TreeNode
    ''' <summary>
    ''' Client file path taken from the right-clicked node; while it is empty,
    ''' ContextMenuStrip1_Opening cancels the menu.
    ''' </summary>
    Dim clientFromNode As String = ""
    Dim clentVerFromNode As String
    ''' <summary>
    ''' Y of the last mouse-down on the grid, checked by the grid double-click to make sure the
    ''' click hit the selected row.
    ''' </summary>
    Dim курсорНадТаблицей As Integer
    ''' <summary>
    ''' Text of the group root to reopen after РазвернутьСвернутьДрево resets the groups in
    ''' TreeView1_AfterSelect.
    ''' </summary>
    Dim NodeForExpand As String = ""
    ''' <summary>
    ''' Re-entry guard: while True, TreeView1_AfterSelect returns at once, so selections made by
    ''' code don't start it again.
    ''' </summary>
    Dim DoSelect As Boolean = False

    ''' <summary>
    ''' Hides the main form and puts this form centered over it. Then it fills the grid from the
    ''' file, finds the clients and builds the tree, in that order, because the tree is built from
    ''' the grid rows and the lists found from them.
    ''' </summary>
    Private Sub AllUserPaths_Load(sender As Object, e As EventArgs) Handles Me.Load

        frm_UI_Main.Hide()
        If Not РежимРазработчикаВключен Then TopMost = True
        РазместитьМоюФормуПоЦентруДругой(Me, frm_UI_Main, False)
        BackColor = fonColor
        Label1.ForeColor = textColor
        Label2.ForeColor = textColor
        Label3.ForeColor = textColor
        Label_SelectedClientPath.ForeColor = textColor
        LinkLabel1.LinkColor = textColor
        CheckBox_CollapseAll.ForeColor = textColor

        ' Grid-wide text and header text use the background color, so the header reads as blank;
        ' each row then gets textColor on its own cell when it is added.
        DataGridView1.ForeColor = fonColor
        DataGridView1.GridColor = textColor
        DataGridView1.Columns(0).HeaderCell.Style.BackColor = fonColor
        DataGridView1.Columns(0).HeaderCell.Style.ForeColor = fonColor

        ЗагрузитьПутиИзФайла()
        НайтиКлиентыИгры()
        ПостроитьДрево()

        Button1.ForeColor = textColor
        Button1.BackColor = fonColor
        DataGridView1.ClearSelection()

        ' The color legend button is shown only in the older mode.
        Button1.Visible = Not РаботаСКлиентами2022
        Label_SelectedClientPath.Text = ""

    End Sub

    ''' <summary>
    ''' Saves the list before the form goes away and brings the main form back, centered on where
    ''' this one stood.
    ''' </summary>
    Private Sub AllUserPaths_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If frm_UI_ColorLegend.Visible Then
            frm_UI_ColorLegend.Close()
        End If

        СохранитьПутиВФайл()

        frm_UI_Main.Show()
        РазместитьДругуюФормуПоЦентруМоей(frm_UI_Main, Me)
    End Sub


    Private Sub TreeView1_DragEnter(sender As Object, e As DragEventArgs) Handles TreeView1.DragEnter
        DragNEnter(e)
    End Sub

    Private Sub TreeView1_DragDrop(sender As Object, e As DragEventArgs) Handles TreeView1.DragDrop
        DragNDrop(e)
    End Sub

    Private Sub frm_UI_ClientPaths_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        DragNEnter(e)
    End Sub

    Private Sub frm_UI_ClientPaths_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        DragNDrop(e)
    End Sub

    Private Sub DataGridView1_DragEnter(sender As Object, e As DragEventArgs) Handles DataGridView1.DragEnter
        DragNEnter(e)
    End Sub

    Private Sub DataGridView1_DragDrop(sender As Object, e As DragEventArgs) Handles DataGridView1.DragDrop
        DragNDrop(e)
    End Sub

    ''' <summary>
    ''' Only the first dropped item is checked: if it is an existing folder the copy cursor is
    ''' shown, otherwise the drop is refused.
    ''' </summary>
    Sub DragNEnter(ByRef e)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim folder() As String = e.Data.GetData(DataFormats.FileDrop, True)
            If System.IO.Directory.Exists(folder(0)) Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = System.Windows.Forms.DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes every dropped path on; ДобавитьПутиВТаблицуИДрево skips entries that are not folders.
    ''' </summary>
    Sub DragNDrop(e As DragEventArgs)
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim folder() As String = e.Data.GetData(DataFormats.FileDrop, True)
            ДобавитьПутиВТаблицуИДрево(folder)
        End If
    End Sub

    ''' <summary>
    ''' Adds each existing folder not already in the grid, then saves, rescans and rebuilds once,
    ''' and only if at least one row was added (error1).
    ''' </summary>
    Sub ДобавитьПутиВТаблицуИДрево(dirs() As String)
        Dim error1 As Boolean = False

        For i As Integer = 0 To dirs.Count - 1
            If System.IO.Directory.Exists(dirs(i)) Then
                Dim arrPaths As New ArrayList

                ' The list of current values is rebuilt for each dropped path, so it holds rows
                ' added earlier in this loop and a path dropped twice is added once.
                For j As Integer = 0 To DataGridView1.RowCount - 1
                    arrPaths.Add(DataGridView1(0, j).Value)
                Next

                ' Exact, case-sensitive string match: "C:\Games" and "c:\games" both get rows.
                If arrPaths.IndexOf(dirs(i)) = -1 Then
                    DataGridView1.Rows.Add()

                    Dim rowIndex As Integer = DataGridView1.Rows.Count - 1
                    DataGridView1.Item(0, rowIndex).Value = dirs(i)
                    DataGridView1(0, rowIndex).Style.BackColor = fonColor
                    DataGridView1(0, rowIndex).Style.ForeColor = textColor

                    ' Sorting after each add keeps the grid in ascending order, the order the tree
                    ' roots follow.
                    DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                    error1 = True
                End If

            End If
        Next

        If error1 Then
            СохранитьПутиВФайл()
            НайтиКлиентыИгры()
            ПостроитьДрево()
        End If
    End Sub

    ''' <summary>
    ''' Fills the grid from the saved file; a missing file leaves the grid empty and unsorted.
    ''' </summary>
    Sub ЗагрузитьПутиИзФайла()
        ' Mono raises RowsRemoved (which saves the list) even when an empty grid is cleared, so the
        ' list file would be emptied before it is read; .NET raises nothing for an empty grid.
        If DataGridView1.RowCount > 0 Then DataGridView1.Rows.Clear()
        Dim strpath As String = ""
        If System.IO.File.Exists(ФайлПутейкКлиентам) Then
            strpath = System.IO.File.ReadAllText(ФайлПутейкКлиентам, System.Text.Encoding.Default)
        Else
            Exit Sub
        End If

        ' Empty pieces from the split are skipped, so "C:\A||D:\B" gives two rows and an empty
        ' file gives none.
        If Len(strpath) > 0 Then

            Dim array1 As New ArrayList
            With array1
                .AddRange(Split(strpath, "|"))
            End With

            For i As Integer = 0 To array1.Count - 1
                If array1(i) <> "" Then
                    DataGridView1.Rows.Add()
                    DataGridView1(0, DataGridView1.Rows.Count - 1).Value = array1(i)
                    DataGridView1(0, DataGridView1.Rows.Count - 1).Style.BackColor = fonColor
                    DataGridView1(0, DataGridView1.Rows.Count - 1).Style.ForeColor = textColor
                End If
            Next


        End If

        ' The grid is sorted after loading, as it is after each add.
        DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    ''' <summary>
    ''' Joins column 0 with "|" and no trailing separator, e.g. rows "C:\A" and "D:\B" give
    ''' "C:\A|D:\B"; an empty grid writes an empty string.
    ''' </summary>
    Sub СохранитьПутиВФайл()
        Dim strpath As String = ""
        Dim max As Integer = DataGridView1.RowCount - 1

        For i As Integer = 0 To max
            strpath = strpath & DataGridView1(0, i).Value
            If max > i Then
                strpath = strpath & "|"
            End If
        Next

        ЗаписатьТекстВФайл(strpath, ФайлПутейкКлиентам)
    End Sub

    ''' <summary>
    ''' Clears the selected-path label and picks the builder that matches РаботаСКлиентами2022.
    ''' </summary>
    Sub ПостроитьДрево()
        Label_SelectedClientPath.Text = ""

        Select Case РаботаСКлиентами2022
            Case False
                ПостроитьДрево_OLD()
            Case True
                ПостроитьДрево_2022()
        End Select

    End Sub

    ''' <summary>
    ''' Builds one root per grid row. A root whose folder directly holds a client becomes that
    ''' client's node. Any other existing folder gets, as children, the clients one folder below it.
    ''' A missing folder stays a bare red-text root.
    ''' </summary>
    Sub ПостроитьДрево_OLD()
        TreeView1.Nodes.Clear()
        rootGood = -1
        firstGood = -1

        Dim error1 As Boolean = False

        Dim arrClientIsAdd As New ArrayList

        ' The roots take their order from the grid rows, and the stored rootGood index is the
        ' root's position in TreeView1.Nodes.
        For i As Integer = 0 To DataGridView1.RowCount - 1
            Dim pathName As String = DataGridView1(0, i).Value
            Dim root1 As New TreeNode
            With root1
                .BackColor = Color.Red
                .ForeColor = Color.White
                .Text = pathName
                .Expand()
            End With

            'Обход клиентов из резов
            If System.IO.Directory.Exists(pathName) Then
                ' First pass: looks for a client whose file path's parent folder equals this row,
                ' e.g. "D:\WoT\game.exe" gives "D:\WoT".
                For i2 As Integer = 0 To arrClientPaths.Count - 1
                    Dim last_ As Integer = arrClientPaths(i2).LastIndexOf("\")
                    Dim temp_ As String = Strings.Left(arrClientPaths(i2), last_)

                    If temp_ = pathName Then
                        With root1
                            .Text = root1.Text & " - " & arrClientNames(i2)
                        End With

                        ' Yellow marks a client that an earlier root has already shown, so two
                        ' rows naming the same folder are told apart.
                        If arrClientIsAdd.IndexOf(arrClientPaths(i2)) > -1 Then
                            With root1
                                .BackColor = Color.Yellow
                                .ForeColor = Color.Green
                            End With
                        Else
                            With root1
                                .BackColor = Color.White
                                .ForeColor = Color.Green
                            End With
                            If arrTempPaths.Count > 0 Then
                                If arrTempPaths.IndexOf(arrClientPaths(i2)) > -1 Then
                                    With root1
                                        .BackColor = col_4_good
                                        .ForeColor = Color.Black
                                    End With

                                    ' A direct-client root has no children, so firstGood is 0 here
                                    ' and the expand routine selects the root itself.
                                    If firstGood = -1 Then
                                        firstGood = root1.Nodes.Count
                                        rootGood = TreeView1.Nodes.Count
                                    End If
                                End If
                            End If
                        End If

                        root1.Name = arrClientPaths(i2)
                        arrClientIsAdd.Add(arrClientPaths(i2))

                        ' Skips the subfolder pass and the white/black reset below, and error1
                        ' stays unset for this root.
                        GoTo LabelTreeNodeAdd
                    End If
                Next

                'Обход клиентов ниже по пути для всех
                Dim lenStr As Integer = Len(pathName)
                ' Second pass: children are added in the order given by arrClientDateForSort,
                ' which maps each position to an index in arrClientPaths.
                For i2 As Integer = 0 To arrClientPaths.Count - 1
                    Dim clientInd As Integer = arrClientDateForSort(i2)
                    ' A prefix match on the row path; the slash count below then keeps only files
                    ' exactly one folder deeper.
                    Dim temp_ As String = Strings.Left(arrClientPaths(clientInd), lenStr)

                    If temp_ = pathName Then
                        ' Example: "D:\Games" has 1 backslash, so count1 is 3, which matches
                        ' "D:\Games\X\game.exe". A 3-character drive root such as "D:\" already
                        ' ends in a slash, so 2 is used and it matches "D:\X\game.exe".
                        Dim count1 As Integer = КоличествоСлешей(pathName) + 2
                        If Len(pathName) = 3 Then count1 -= 1
                        Dim count2 As Integer = КоличествоСлешей(arrClientPaths(clientInd))

                        If count1 = count2 Then
                            Dim NewNode As New TreeNode
                            With NewNode
                                .Text = arrClientNamesWithFold(clientInd)
                                .ForeColor = Color.Green
                            End With

                            If arrClientIsAdd.IndexOf(arrClientPaths(clientInd)) > -1 Then
                                With NewNode
                                    .BackColor = Color.Yellow
                                End With
                            End If

                            If arrTempPaths.Count > 0 Then
                                If arrTempPaths.IndexOf(arrClientPaths(clientInd)) > -1 Then
                                    With NewNode
                                        .BackColor = col_4_good
                                        .ForeColor = Color.Black
                                    End With
                                    If firstGood = -1 Then
                                        firstGood = root1.Nodes.Count
                                        rootGood = TreeView1.Nodes.Count
                                    End If
                                End If
                            End If

                            NewNode.Name = arrClientPaths(clientInd)
                            root1.Nodes.Add(NewNode)
                            arrClientIsAdd.Add(arrClientPaths(clientInd))
                        End If
                    End If
                Next


                ' A root scanned for subfolders always ends white on black, whatever was set for
                ' it earlier.
                With root1
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                End With
                ' Set when at least one root went through the subfolder pass; only then is the
                ' collapse checkbox shown and the expand state applied.
                error1 = True
            Else
                ' Folder not found on disk: red text.
                With root1
                    .BackColor = Color.White
                    .ForeColor = Color.Red
                End With
            End If

' Both the direct-client path (through GoTo) and the normal path end here, so every grid row adds
' exactly one root.
LabelTreeNodeAdd:
            TreeView1.Nodes.Add(root1)

        Next

        ' The checkbox is hidden when no root has children to fold.
        If error1 Then
            CheckBox_CollapseAll.Visible = True
            РазвернутьСвернутьДрево()
        Else
            CheckBox_CollapseAll.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Builds one root per key of AllMyClientsGroups, each holding that group's client folders as
    ''' children; child Name is the folder key and Text is its ClientDescription.
    ''' </summary>
    Sub ПостроитьДрево_2022()
        TreeView1.Nodes.Clear()
        Label_SelectedClientPath.Text = ""

        For Each game_ver In AllMyClientsGroups.Keys
            Dim root1 As New TreeNode
            Dim NoAdd As Boolean = False

            ' NoAdd becomes True if any child of the group is a full or partial match.
            For Each fold_ In AllMyClientsGroups(game_ver)
                Dim NodeText As String = AllMyClients(fold_).ClientDescription

                Dim NewNode As New TreeNode
                With NewNode
                    .Text = NodeText
                    .Name = fold_
                End With

                ' Full matches are checked before partial ones, so a folder in both lists gets the
                ' full-match label.
                If FullMatchedClients.Contains(fold_) Then
                    NewNode.Text = NewNode.Text & " - ТОЧНО ПОДХОДИТ"
                    NewNode.BackColor = Color.PaleGreen
                    NoAdd = True
                ElseIf PartialMatchedClients.ContainsKey(fold_) Then
                    ' A higher score is a weaker match: 7–100 gives the middle label, 1–6 the
                    ' strongest partial one, and over 100 the weakest. A score of 0 or less adds
                    ' no label and keeps the default color, yet NoAdd is still set.
                    Select Case PartialMatchedClients(fold_)
                        Case Is > 100
                            NewNode.Text = NewNode.Text & " - вряд ли подходит"
                            NewNode.BackColor = Color.MistyRose
                        Case Is > 6
                            NewNode.Text = NewNode.Text & " - возможно подходит"
                            NewNode.BackColor = Color.LemonChiffon
                        Case Is > 0
                            NewNode.Text = NewNode.Text & " - скорее всего подходит"
                            NewNode.BackColor = Color.Yellow
                    End Select

                    NoAdd = True
                Else
                    NewNode.BackColor = Color.White
                End If

                root1.Nodes.Add(NewNode)
            Next

            ' The Boolean is stored as the string "True" or "False" in the root's Name;
            ' РазвернутьСвернутьДрево_2022 and TreeView1_AfterSelect read it back by those exact
            ' strings.
            root1.Name = NoAdd
            ' Root text is the group key plus its child count, e.g. a key with 3 clients gets "(3
            ' шт.)".
            root1.Text = $"{game_ver} ({root1.Nodes.Count} шт.)"
            If NoAdd Then root1.Expand()
            TreeView1.Nodes.Add(root1)
        Next

        ' Grid rows listed in FoldersWithoutClient are shown in the bad color, all others in the
        ' good color.
        For j As Integer = 0 To DataGridView1.Rows.Count - 1
            If FoldersWithoutClient.Contains(DataGridView1(0, j).Value) Then
                DataGridView1(0, j).Style.ForeColor = col_1_very_bad
            Else
                DataGridView1(0, j).Style.ForeColor = col_4_good
            End If
        Next

        Label1.Text = $"Обнаруженные в них клиенты игры ({AllMyClients.Count}):"

    End Sub


    ''' <summary>
    ''' Counts backslashes, e.g. "C:\A\B" gives 2; forward slashes are not counted.
    ''' </summary>
    Function КоличествоСлешей(путь As String) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To путь.Length - 1
            If путь(i) = "\" Then count += 1
        Next
        Return count
    End Function

    ''' <summary>
    ''' Deleting a row in the grid saves the shorter list and runs the same rescan and rebuild as
    ''' adding one.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        ' Mono's grid also removes its rows while the closed window is disposed, after FormClosing
        ' has saved the list; saving then would empty the list file.
        If Disposing Then Exit Sub
        СохранитьПутиВФайл()
        НайтиКлиентыИгры()
        ПостроитьДрево()
    End Sub

    ''' <summary>
    ''' Shows the color legend; the button is visible only in the older mode.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        frm_UI_ColorLegend.Show()
    End Sub

    ''' <summary>
    ''' Closes the legend as soon as this form has focus again.
    ''' </summary>
    Private Sub AllUserPaths_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If frm_UI_ColorLegend.Visible Then
            frm_UI_ColorLegend.Close()
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the form, which also saves the list through FormClosing.
    ''' </summary>
    Private Sub AllUserPaths_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the fixed address held in osn with ОткрытьПапкуИлиСсылку.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim osn As String = "http://forum.worldoftanks.ru/index.php?/topic/1461923-%D1%83%D1%81%D1%82%D0%B0%D0%BD%D0%BE%D0%B2%D0%BB%D0%B5%D0%BD%D0%BD%D1%8B%D0%B5-%D0%BA%D0%BB%D0%B8%D0%B5%D0%BD%D1%82%D1%8B-%D1%81%D1%82%D0%B0%D1%80%D1%8B%D1%85-%D0%B2%D0%B5%D1%80%D1%81%D0%B8%D0%B9-%D0%B8%D0%B3%D1%80%D1%8B-%D0%B4%D0%BB%D1%8F-%D0%BF/"
        ОткрытьПапкуИлиСсылку(osn)
    End Sub

    ''' <summary>
    ''' The node is recorded on every button press, so the double-click handler sees it too; only
    ''' the right button prepares the context menu.
    ''' </summary>
    Private Sub TreeView1_MouseDown(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseDown
        MouseOverNode = TreeView1.GetNodeAt(e.X, e.Y)
        If e.Button = MouseButtons.Right Then
            КликПравойКнопкойНаДреве()
        End If
    End Sub

    ''' <summary>
    ''' The play option is offered only when ThisReplay.FileOnHdd.ThisIsReplay is True.
    ''' </summary>
    Function МожноПоказать() As Boolean
        Return ThisReplay.FileOnHdd.ThisIsReplay
    End Function

    ''' <summary>
    ''' Resets the menu state and then fills it only when a node was hit, a replay can be shown and
    ''' the node's Name is an existing file.
    ''' </summary>
    Sub КликПравойКнопкойНаДреве()
        clientFromNode = ""
        clentVerFromNode = ""
        PlayreplayToolStripMenuItem.Visible = False

        If MouseOverNode IsNot Nothing Then
            TreeView1.SelectedNode = MouseOverNode
            If МожноПоказать() Then
                Dim gameExe As String = MouseOverNode.Name
                If System.IO.File.Exists(gameExe) Then
                    clientFromNode = gameExe
                    Dim АдресУзла As String = MouseOverNode.FullPath.ToString
                    ' Takes the first "v." up to and including the next ")" in the node's full
                    ' path, e.g. "D:\WoT - Client (v.1.5)" gives "v.1.5)". The menu item appears
                    ' only when such text is found.
                    Dim myRegex As New System.Text.RegularExpressions.Regex("v\.(.*?)\)")
                    Dim matches As System.Text.RegularExpressions.MatchCollection = myRegex.Matches(АдресУзла)

                    If matches.Count > 0 Then
                        clentVerFromNode = matches(0).Value
                        PlayreplayToolStripMenuItem.Visible = True
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' This form is closed first, so FormClosing saves the list and shows the main form; then the
    ''' main form plays the replay in the chosen client.
    ''' </summary>
    Private Sub PlayreplayToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PlayreplayToolStripMenuItem.Click
        Close()
        frm_UI_Main.ВоспроизвестиРеплей_newUI(clientFromNode)
    End Sub

    ''' <summary>
    ''' Cancels the menu when the last right-click didn't give a client file; otherwise it puts the
    ''' version text in the item's caption.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If clientFromNode.Count > 0 Then
            PlayreplayToolStripMenuItem.Text = "Воспроизвести текущий реплей" & vbNewLine & "в клиенте " & clentVerFromNode
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' DoSelect is held while the tree is reshaped, so the selection made by the expand routine
    ''' doesn't run the AfterSelect logic.
    ''' </summary>
    Private Sub CheckBox_CollapseAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_CollapseAll.CheckedChanged
        DoSelect = True
        РазвернутьСвернутьДрево()
        DoSelect = False
    End Sub

    ''' <summary>
    ''' Sends the call to the expand/collapse routine for the current mode.
    ''' </summary>
    Sub РазвернутьСвернутьДрево()
        Select Case РаботаСКлиентами2022
            Case False
                РазвернутьСвернутьДрево_OLD()
            Case True
                РазвернутьСвернутьДрево_2022()
        End Select
    End Sub

    ''' <summary>
    ''' Either collapses or expands every root. It then selects the first matching node recorded by
    ''' ПостроитьДрево_OLD, or the first root when there is none.
    ''' </summary>
    Sub РазвернутьСвернутьДрево_OLD()
        If TreeView1.Nodes.Count = 0 Then Exit Sub

        If CheckBox_CollapseAll.Checked Then
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                TreeView1.Nodes(i).Collapse()
            Next
        Else
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                TreeView1.Nodes(i).Expand()
            Next
        End If

        TreeView1.SelectedNode = Nothing
        Dim tn As TreeNode = TreeView1.Nodes(0)


        ' rootGood points at a root with children, so it is expanded and its child at firstGood is
        ' selected; a root without children is selected itself.
        If firstGood > -1 Then
            If TreeView1.Nodes(rootGood).GetNodeCount(False) > 0 Then
                TreeView1.Nodes(rootGood).Expand()
                tn = TreeView1.Nodes(rootGood).Nodes(firstGood)
            Else
                tn = TreeView1.Nodes(rootGood)
            End If
        End If

        TreeView1.SelectedNode = tn
    End Sub

    ''' <summary>
    ''' When the checkbox is on, only groups marked "True" (holding a match) stay open; when it is
    ''' off, every group opens. The selection step then uses the same rootGood and firstGood fields
    ''' as the older mode.
    ''' </summary>
    Sub РазвернутьСвернутьДрево_2022()
        If TreeView1.Nodes.Count = 0 Then Exit Sub

        ' Roots whose Name is neither "True" nor "False" are left as they are.
        If CheckBox_CollapseAll.Checked Then
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                Select Case TreeView1.Nodes(i).Name
                    Case "False"
                        TreeView1.Nodes(i).Collapse()
                    Case "True"
                        TreeView1.Nodes(i).Expand()
                End Select
            Next
        Else
            For i As Integer = 0 To TreeView1.Nodes.Count - 1
                TreeView1.Nodes(i).Expand()
            Next
        End If

        TreeView1.SelectedNode = Nothing
        Dim tn As TreeNode = TreeView1.Nodes(0)

        ' ПостроитьДрево_2022 doesn't set rootGood or firstGood, so this step uses whatever values
        ' they already hold.
        If firstGood > -1 Then
            If TreeView1.Nodes(rootGood).GetNodeCount(False) > 0 Then
                TreeView1.Nodes(rootGood).Expand()
                tn = TreeView1.Nodes(rootGood).Nodes(firstGood)
            Else
                tn = TreeView1.Nodes(rootGood)
            End If
        End If

        TreeView1.SelectedNode = tn
    End Sub


    Private Sub TreeView1_DoubleClick(sender As Object, e As EventArgs) Handles TreeView1.DoubleClick
        ДвойнойКликКнопкойНаДреве()
    End Sub

    ''' <summary>
    ''' Opens the folder of the double-clicked node. A node whose full path isn't a folder (group
    ''' roots, or roots with a client name appended) falls back to the folder of the file named in
    ''' Name.
    ''' </summary>
    Sub ДвойнойКликКнопкойНаДреве()
        If MouseOverNode Is Nothing Then Exit Sub

        Dim АдресУзла As String = MouseOverNode.FullPath.ToString

        ' Nothing happens if neither the full path nor the Name file leads to an existing folder.
        If Not System.IO.Directory.Exists(АдресУзла) Then
            Dim gameExe As String = MouseOverNode.Name
            If System.IO.File.Exists(gameExe) Then
                Dim fi As New System.IO.FileInfo(gameExe)
                АдресУзла = fi.DirectoryName
            End If
        End If

        If System.IO.Directory.Exists(АдресУзла) Then ОткрытьПапкуИлиСсылку(АдресУзла)
    End Sub

    ''' <summary>
    ''' Opens the selected row's folder only if the last mouse-down fell inside that row, so a
    ''' double-click on empty grid space is ignored.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView1.DoubleClick
        If DataGridView1.SelectedRows.Count > 0 Then
            Dim ind As Integer = DataGridView1.SelectedRows(0).Index
            ' The header and each row are taken as 22 pixels high: row 2 accepts Y strictly
            ' between 66 and 88.
            Dim p1 As Integer = 22 + ind * 22
            Dim p2 As Integer = 44 + ind * 22
            If (курсорНадТаблицей > p1) And (курсорНадТаблицей < p2) Then
                Dim АдресУзла As String = DataGridView1.SelectedCells(0).Value
                If System.IO.Directory.Exists(АдресУзла) Then ОткрытьПапкуИлиСсылку(АдресУзла)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores Y for the grid double-click check.
    ''' </summary>
    Private Sub DataGridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseDown
        курсорНадТаблицей = e.Y
    End Sub

    ''' <summary>
    ''' Shows the selected client's folder in the label, or clears it when the node's Name isn't an
    ''' existing file.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView1.AfterSelect
        ' Returns while code elsewhere, or this handler's own SelectedNode change below, is moving
        ' the selection.
        If DoSelect Then Exit Sub

        DoSelect = True

        Dim gameExe As String = TreeView1.SelectedNode.Name
        If System.IO.File.Exists(gameExe) Then
            Dim fi As New System.IO.FileInfo(gameExe)
            Label_SelectedClientPath.Text = fi.DirectoryName
        Else
            Label_SelectedClientPath.Text = ""
        End If

        ' With the checkbox on, picking a group root (Name "True" or "False") first resets all
        ' groups to their default state. The group is then found again by its text and reopened,
        ' so it stays open next to the matched groups.
        If CheckBox_CollapseAll.Checked AndAlso (gameExe = "False" Or gameExe = "True") Then
            NodeForExpand = TreeView1.SelectedNode.Text
            РазвернутьСвернутьДрево()
            ' The group is found by text because the collapse pass may change the selection; the
            ' first root with equal text is used.
            For Each t As TreeNode In TreeView1.Nodes
                If t.Text = NodeForExpand Then
                    TreeView1.SelectedNode = t
                    t.Expand()
                    NodeForExpand = ""
                    Exit For
                End If
            Next
        End If

        DoSelect = False
    End Sub

    Private Sub TreeView1_MouseUp(sender As Object, e As MouseEventArgs) Handles TreeView1.MouseUp

    End Sub

    ''' <summary>
    ''' The hand cursor and highlight are shown only when Cls_WorkWithClients.GetGameExe finds an
    ''' existing file for the shown folder.
    ''' </summary>
    Private Sub Label_SelectedClientPath_MouseEnter(sender As Object, e As EventArgs) Handles Label_SelectedClientPath.MouseEnter
        Dim gameExe As String = Cls_WorkWithClients.GetGameExe(Label_SelectedClientPath.Text)

        If System.IO.File.Exists(gameExe) Then

            Cursor = Cursors.Hand
            Label_SelectedClientPath.ForeColor = Color.Aqua
        End If
    End Sub

    ''' <summary>
    ''' Restores the cursor and label color however the hover ended.
    ''' </summary>
    Private Sub Label_SelectedClientPath_MouseLeave(sender As Object, e As EventArgs) Handles Label_SelectedClientPath.MouseLeave
        Cursor = Cursors.Default
        Label_SelectedClientPath.ForeColor = textColor
    End Sub

    ''' <summary>
    ''' Opens the shown folder only if it exists; an empty label does nothing.
    ''' </summary>
    Private Sub Label_SelectedClientPath_MouseClick(sender As Object, e As MouseEventArgs) Handles Label_SelectedClientPath.MouseClick
        If System.IO.Directory.Exists(Label_SelectedClientPath.Text) Then ОткрытьПапкуИлиСсылку(Label_SelectedClientPath.Text)
    End Sub

    ''' <summary>
    ''' Highlights the link while the pointer is over it; MouseLeave restores textColor.
    ''' </summary>
    Private Sub LinkLabel1_MouseEnter(sender As Object, e As EventArgs) Handles LinkLabel1.MouseEnter
        LinkLabel1.LinkColor = Color.Aqua
    End Sub

    Private Sub LinkLabel1_MouseLeave(sender As Object, e As EventArgs) Handles LinkLabel1.MouseLeave
        LinkLabel1.LinkColor = textColor
    End Sub
End Class
