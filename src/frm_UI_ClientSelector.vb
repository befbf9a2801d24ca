''' <summary>
''' Lists the playback clients that can open the current replay in a grid, lets the user pick one by
''' mouse, arrow keys or Enter, then passes the choice to frm_UI_Main.ВоспроизвестиРеплей_newUI and
''' closes. On load it hides the main form, fills the grid by one of two routes chosen by
''' РаботаСКлиентами2022, preselects a row and sizes the form to fit the rows. The 2022 route keeps
''' PlaybackClientsDict, which maps each row's displayed text back to its client key. The older
''' route looks the text up in arrTempNames and takes the path at the same index from arrTempPaths.
''' On closing, завершитьРаботу decides whether the main form is shown again or closed too.
''' </summary>
Public Class frm_UI_ClientSelector
    ''' <summary>
    ''' Row text last reached with the Up or Down key; while it is empty, playback uses the grid's
    ''' current row instead. Button1_Click clears it, so a click always plays the current row.
    ''' </summary>
    Dim выбраноКлавой As String = ""
    ''' <summary>
    ''' Row to preselect on load. It stays -1 when filling picks no row, and load then falls back to
    ''' row 0.
    ''' </summary>
    Private RowForSelect As Integer = -1
    ''' <summary>
    ''' Keys are the full displayed row texts, suffix included, so two rows with the same text would
    ''' make Add throw.
    ''' </summary>
    Dim PlaybackClientsDict As New Dictionary(Of String, String)

    Private Sub ClientSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frm_UI_Main.Hide()

        Label1.ForeColor = textColor
        Label2.ForeColor = textColor

        BackColor = fonColor

        Button1.ForeColor = textColor
        Button1.BackColor = fonColor
        DataGridView1.ForeColor = fonColor
        DataGridView1.GridColor = textColor

        НаполнитьТаблицу()
        ' Both header colors are fonColor, so the header text blends into its background.
        DataGridView1.Columns(0).HeaderCell.Style.BackColor = fonColor
        DataGridView1.Columns(0).HeaderCell.Style.ForeColor = fonColor
        If RowForSelect = -1 Then RowForSelect = 0
        ' Focus goes to column 1 of the row, while every lookup reads the row text from column 0.
        DataGridView1.CurrentCell = DataGridView1.Rows(RowForSelect).Cells(1)
        DataGridView1.CurrentCell.Selected = True
        Button1.Select()
        НаписатьПроВерсии()
        УстановитьРазмерФормы()
        РазместитьМоюФормуПоЦентруДругой(Me, frm_UI_Main, False)

    End Sub

    Public Sub НаписатьПроВерсии()
        ' Keeps only the text before the first "(", so a row reading "Name 1.2 (x) - ..." shows
        ' "Name 1.2 " in Label2.
        Dim arr() = Split(DataGridView1.CurrentRow.Cells(0).Value, "(")
        Label1.Text = $"Версия реплея:  {ThisReplay.ClientVersion.Basic}"
        Label2.Text = $"Выбран клиент:  {arr(0)}"
    End Sub

    Public Sub НаполнитьТаблицу()
        Select Case РаботаСКлиентами2022
            Case True
                НаполнитьТаблицу_2022()
            Case Else
                НаполнитьТаблицу_OLD()
        End Select
    End Sub

    Public Sub НаполнитьТаблицу_2022()
        PlaybackClientsDict.Clear()
        Dim arr As New List(Of String)

        ' With more than one full match, every full match is listed in green and row 0 is
        ' preselected. With no full matches, the partial matches are listed instead. Exactly one
        ' full match, or no full match and exactly one partial match, leaves the grid empty here.
        Select Case FullMatchedClients.Count
            Case Is > 1
                For i = 0 To FullMatchedClients.Count - 1
                    Dim item = FullMatchedClients(i)
                    Dim description = AllMyClients(item).ClientDescription

                    DataGridView1.Rows.Add()
                    description += " - ТОЧНО ПОДХОДИТ"
                    DataGridView1.Item(0, i).Value = description
                    DataGridView1.Item(0, i).Style.BackColor = Color.PaleGreen
                    DataGridView1.Item(0, i).Style.ForeColor = fonColor

                    PlaybackClientsDict.Add(description, item)
                    RowForSelect = 0
                Next
            Case 0
                Dim count = PartialMatchedClients.Count
                If count = 1 Then Exit Select
                For i = 0 To PartialMatchedClients.Count - 1
                    Dim foreColor = textColor
                    Dim item = PartialMatchedClients.Keys(i)
                    Dim description = AllMyClients(item).ClientDescription
                    Dim code = PartialMatchedClients(item)
                    DataGridView1.Rows.Add()

                    ' The match code chooses a band: above 100, 7 to 100, or 1 to 6. A code of 3
                    ' falls in the last band, and 50 in the middle one. A code of 0 or below gets
                    ' no suffix and keeps textColor.
                    Select Case code
                        Case Is > 100
                            description += " - вряд ли подходит"
                            foreColor = Color.MistyRose
                        Case Is > 6
                            description += " - возможно подходит"
                            foreColor = Color.LemonChiffon
                        Case Is > 0
                            description += " - скорее всего подходит"
                            foreColor = Color.Yellow
                            ' Only the first row in the 1 to 6 band becomes the preselection,
                            ' because later rows find RowForSelect already set.
                            If RowForSelect = -1 Then RowForSelect = i
                    End Select
                    DataGridView1.Item(0, i).Value = description
                    ' The band color goes to the cell background, and the text is drawn in
                    ' fonColor.
                    DataGridView1.Item(0, i).Style.BackColor = foreColor
                    DataGridView1.Item(0, i).Style.ForeColor = fonColor

                    PlaybackClientsDict.Add(description, item)

                Next
        End Select

    End Sub


    Public Sub НаполнитьТаблицу_2022_backup()
        PlaybackClientsDict.Clear()
        Dim arr As New List(Of String)

        Select Case FullMatchedClients.Count
            Case Is > 1
                For i = 0 To FullMatchedClients.Count - 1
                    arr.Add(FullMatchedClients(i))
                Next
            Case 0
                Select Case PartialMatchedClients.Count
                    Case Is > 1
                        For Each item In PartialMatchedClients.Keys
                            arr.Add(item)
                        Next
                End Select
        End Select

        For i = 0 To arr.Count - 1
            Dim description = AllMyClients(arr(i)).ClientDescription
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, i).Value = description
            DataGridView1.Item(0, i).Style.BackColor = fonColor
            DataGridView1.Item(0, i).Style.ForeColor = textColor
            PlaybackClientsDict.Add(description, arr(i))
        Next


    End Sub

    ''' <summary>
    ''' Rows follow arrTempNames index for index, which is what lets ВоспроизвестиРеплей_OLD map a
    ''' row text back to its path.
    ''' </summary>
    Public Sub НаполнитьТаблицу_OLD()
        For i = 0 To arrTempNames.Count - 1
            DataGridView1.Rows.Add()
            DataGridView1.Item(0, i).Value = arrTempNames(i)
            DataGridView1.Item(0, i).Style.BackColor = fonColor
            DataGridView1.Item(0, i).Style.ForeColor = textColor
        Next
    End Sub

    Public Sub УстановитьРазмерФормы()
        Dim colCount = DataGridView1.RowCount
        Dim rowHeight = 22
        Dim grigOffset = 114

        Dim formSize As Size
        formSize = Me.Size
        ' Only the height changes. For example, 3 rows give 114 + 22*3 + 2 = 182 pixels.
        formSize.Height = grigOffset + rowHeight * colCount + 2
        Me.Size = formSize
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        выбраноКлавой = ""
        ВоспроизвестиРеплей()
    End Sub

    Public Sub ВоспроизвестиРеплей()
        Select Case РаботаСКлиентами2022
            Case True
                ВоспроизвестиРеплей_2022()
            Case Else
                ВоспроизвестиРеплей_OLD()
        End Select

    End Sub

    Public Sub ВоспроизвестиРеплей_2022()
        ' The chosen text must be one of the keys added while filling, or the dictionary lookup
        ' below throws.
        Dim key = If(выбраноКлавой.Count > 0, выбраноКлавой, DataGridView1.CurrentRow.Cells(0).Value.ToString)

        Dim val = PlaybackClientsDict(key)

        frm_UI_Main.ВоспроизвестиРеплей_newUI(val)
        ' Closing raises FormClosing, which brings the main form back or closes it.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Это УСТАРЕЛО после добавления работы с программой 2022 года, т.е. с работой через реестр
    ''' </summary>
    Public Sub ВоспроизвестиРеплей_OLD()

        Dim SelPathClient = ""
        If выбраноКлавой = "" Then
            SelPathClient = DataGridView1.CurrentRow.Cells(0).Value.ToString
        Else
            SelPathClient = выбраноКлавой
        End If

        ' arrTempNames and arrTempPaths must share their order, since this index is reused on the
        ' path list.
        Dim index = arrTempNames.IndexOf(SelPathClient)
        frm_UI_Main.ВоспроизвестиРеплей_newUI(arrTempPaths(index))

        Me.Close()
    End Sub

    Public Sub ВоспроизвестиРеплей_BACKUP()
    End Sub


    Private Sub ClientSelector_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If завершитьРаботу Then
            frm_UI_Main.Close()
        Else
            frm_UI_Main.Show()
        End If

    End Sub

    Private Sub DataGridView1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridView1.KeyPress
        ' Enter keeps выбраноКлавой as it is, so the last row reached with the arrow keys is the
        ' one played.
        If e.KeyChar = ControlChars.Cr Then
            ВоспроизвестиРеплей()
        End If

    End Sub

    Private Sub DataGridView1_KeyUp(sender As Object, e As KeyEventArgs) Handles DataGridView1.KeyUp
        ' KeyUp arrives after the grid has moved, so pressing Down from row 0 stores row 1's text.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            выбраноКлавой = DataGridView1.CurrentRow.Cells(0).Value.ToString
        End If
    End Sub

    Private Sub ClientSelector_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' After a click, focus moves to column 1 of the clicked row, the labels are refreshed, and
        ' focus returns to the button.
        DataGridView1.CurrentCell = DataGridView1.CurrentRow.Cells(1)
        DataGridView1.CurrentCell.Selected = True
        НаписатьПроВерсии()
        Button1.Select()
    End Sub
End Class
