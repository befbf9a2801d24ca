Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports source

''' <summary>
''' The battle result window as the program opens it: the main window reads a replay the test
''' writes (ТестовыеРеплеи), and its battle-result button opens the window. The statistics hosts
''' point at a closed local port.
''' </summary>
Public Class BattleResultTests
    Implements IDisposable

    ''' <summary>
    ''' The main window's default instance from the project's form registry. xUnit builds a new
    ''' class instance for each test, so this window is shown in the constructor and closed in
    ''' Dispose around every single test.
    ''' </summary>
    Private ReadOnly Главное As frm_UI_Main = source.My.MyProject.Forms.frm_UI_Main

    Public Sub New()
        ' The statistics host is set to port 1 on the loopback address, the closed port the
        ' summary names, so the window's statistics requests go nowhere outside the machine.
        source.My.MySettings.Default("sStatisticsHost") = "http://127.0.0.1:1"
        Главное.Show()
    End Sub

    ''' <summary>
    ''' The battle-result window is closed before the main window. DoEvents then lets the messages
    ''' queued by both closes run before the host setting is cleared and the next test starts.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        source.My.MyProject.Forms.frm_UI_BattleResult.Close()
        Главное.Close()
        Application.DoEvents()
        ' The setting is left empty after each test, so the closed-port host is not kept past this
        ' test.
        source.My.MySettings.Default("sStatisticsHost") = ""
    End Sub

    ''' <summary>The main window reads the replay and its button opens the battle result.</summary>
    Private Function Открыть(путь As String) As frm_UI_BattleResult
        Главное.ОткрытьРеплей(путь)
        Главное.Button_BattleResult.PerformClick()
        ' Lets the window opened by the click finish its pending messages before the tests read
        ' its grids and labels.
        Application.DoEvents()
        Return source.My.MyProject.Forms.frm_UI_BattleResult
    End Function

    ''' <summary>
    ''' Reads one grid column by name in the rows' current display order, so after a Sort it gives
    ''' the sorted order. Each cell is trimmed, and the anonim_2 check below expects an unset cell
    ''' to read as "".
    ''' </summary>
    Private Shared Function Столбец(таблица As DataGridView, имя As String) As String()
        Return таблица.Rows.Cast(Of DataGridViewRow).Select(Function(р) Trim(CStr(р.Cells(имя).Value))).ToArray()
    End Function

    ''' <summary>Raises a protected event method of a control, as the user's action does.</summary>
    Private Shared Sub Вызвать(элемент As Control, метод As String, аргумент As EventArgs)
        элемент.GetType().GetMethod(метод, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {аргумент.GetType()}, Nothing).Invoke(элемент, {аргумент})
        ' Runs the messages the handler posted, such as a window opening, closing or redrawing,
        ' before the caller asserts.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Team one's players land in DataGridView1 and team two's in DataGridView2. A clan tag is
    ''' added in brackets after the name only for players that have one: Союзник and Второй have
    ''' none.
    ''' </summary>
    <Fact>
    Public Sub TablesHoldThePlayersOfEachTeamWithTheirResults()
        Dim окно = Открыть(Записать("br_tables.wotreplay", {Блок0(), БлокИтогов()}, Nothing))

        Assert.True(окно.Visible)
        Assert.Equal({"101", "102"}, Столбец(окно.DataGridView1, "ID"))
        Assert.Equal({"Автор[CLAN]", "Союзник"}, Столбец(окно.DataGridView1, "Player"))
        Assert.Equal({"1500", "800"}, Столбец(окно.DataGridView1, "Damage"))
        Assert.Equal({"201", "202"}, Столбец(окно.DataGridView2, "ID2"))
        Assert.Equal({"Противник[ENEMY]", "Второй"}, Столбец(окно.DataGridView2, "Player2"))
        Assert.Equal({"1", "0"}, Столбец(окно.DataGridView2, "Frags2"))
    End Sub

    ''' <summary>
    ''' Before any click, the panel shows the first row of the first table (damage 1500, account
    ''' 10001). A click on row 0's Player2 cell of the enemy table moves the selection to 201 and
    ''' refills the damage text, the account id and the name link.
    ''' </summary>
    <Fact>
    Public Sub SelectingAPlayerFillsHisPanel()
        Dim окно = Открыть(Записать("br_select.wotreplay", {Блок0(), БлокИтогов()}, Nothing))
        Assert.Contains("1500", окно.Label3.Text)
        Assert.Equal("10001", окно.Label_accountDBID.Text)

        Вызвать(окно.DataGridView2, "OnCellClick", New DataGridViewCellEventArgs(окно.DataGridView2.Columns("Player2").Index, 0))

        Assert.Equal("201", окно.выбранныйВТаблице_BattleID)
        ' The pattern allows spaces or dots between the caption and 600, so the check does not
        ' depend on how the label pads the number.
        Assert.Matches("Всего нанесено урона[ .]+600", окно.Label3.Text)
        Assert.Equal("20001", окно.Label_accountDBID.Text)
        Assert.Equal("Противник", окно.LinkLabel1.Text)
    End Sub

    ''' <summary>
    ''' A sort on either grid is mirrored on the other by the matching column: Damage to Damage2,
    ''' and Player2 to Player, in the same direction. Ascending by damage puts 202 before 201, so
    ''' 202's damage is below 201's 600.
    ''' </summary>
    <Fact>
    Public Sub SortingOneTableSortsTheOtherByTheSameColumn()
        Dim окно = Открыть(Записать("br_sort.wotreplay", {Блок0(), БлокИтогов()}, Nothing))

        окно.DataGridView1.Sort(окно.DataGridView1.Columns("Damage"), ComponentModel.ListSortDirection.Ascending)
        Assert.Equal("Damage2", окно.DataGridView2.SortedColumn.Name)
        Assert.Equal({"202", "201"}, Столбец(окно.DataGridView2, "ID2"))

        окно.DataGridView2.Sort(окно.DataGridView2.Columns("Player2"), ComponentModel.ListSortDirection.Descending)
        Assert.Equal("Player", окно.DataGridView1.SortedColumn.Name)
        Assert.Equal(SortOrder.Descending, окно.DataGridView1.SortOrder)
        Assert.Equal({"102", "101"}, Столбец(окно.DataGridView1, "ID"))
    End Sub

    <Fact>
    Public Sub ALongNameIsCutToTheColumnAndKeepsItsClan()
        Dim длинное As String = "ОченьДлинноеИмяИгрокаКотороеНеВлезаетВСтолбец"
        ' The name is replaced in both blocks, so the battle details and the results still
        ' describe the same player.
        Dim окно = Открыть(Записать("br_long.wotreplay", {Блок0().Replace("Противник", длинное), БлокИтогов().Replace("Противник", длинное)}, Nothing))

        Dim имя As String = Столбец(окно.DataGridView2, "Player2")(0)
        ' The kept start of the name is followed by "…" and then the clan tag. The last check
        ' measures the whole text with the grid's font against the column width.
        Assert.EndsWith("…[ENEMY]", имя)
        Assert.StartsWith(имя.Split("…"c)(0), длинное)
        Assert.True(имя.Split("…"c)(0).Length > 3)
        Assert.True(TextRenderer.MeasureText(имя, окно.DataGridView2.Font).Width <= окно.DataGridView2.Columns("Player2").Width)
    End Sub

    ''' <summary>Waits until the window has closed (the statistics timer's tick passes the key on).</summary>
    Private Shared Sub ДождатьсяЗакрытия(окно As Form)
        ' Polls for up to 10 seconds, handling messages every 20 ms, because the close happens on
        ' a timer tick. On a timeout it returns without failing, so the caller's next assertions
        ' are what catch a window that never closed.
        Dim часы = Stopwatch.StartNew()
        Do While Not окно.IsDisposed AndAlso часы.Elapsed.TotalSeconds < 10
            Application.DoEvents() : Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub ArrowKeysOpenTheNextReplayOfTheFolderAndStopAtTheLast()
        ' An old folder from an earlier run is removed, so the folder holds only the four files
        ' written here.
        Dim папка As String = Path.Combine(Path.GetTempPath(), "br_folder")
        If Directory.Exists(папка) Then Directory.Delete(папка, True)
        Directory.CreateDirectory(папка)
        File.Move(Записать("br_a.wotreplay", {Блок0(), БлокИтогов()}, Nothing), Path.Combine(папка, "a.wotreplay"))
        ' b differs from a only by 650 damage in place of 600. Finding 650 in the enemy Damage2
        ' column proves that b's data was loaded.
        File.Move(Записать("br_b.wotreplay", {Блок0(), БлокИтогов().Replace("""damageDealt"":600", """damageDealt"":650")}, Nothing), Path.Combine(папка, "b.wotreplay"))
        ' c gets only the first block and no results, which makes it the not-full replay.
        File.Move(Записать("br_c.wotreplay", {Блок0()}, Nothing), Path.Combine(папка, "c.wotreplay"))
        ' A file of another type sits between b and c. PageDown from b has to reach c, so
        ' navigation is expected to skip it.
        File.WriteAllText(Path.Combine(папка, "b2.txt"), "не реплей")
        Dim окно = Открыть(Path.Combine(папка, "a.wotreplay"))

        Вызвать(окно, "OnKeyUp", New KeyEventArgs(Keys.Right))
        ДождатьсяЗакрытия(окно)

        ' The old window was disposed, so the registry's default instance is now a new window.
        Dim второе = source.My.MyProject.Forms.frm_UI_BattleResult
        Assert.True(второе.Visible)
        Assert.Equal("b.wotreplay", ThisReplay.FileOnHdd.FileName)
        Assert.Contains("650", Столбец(второе.DataGridView2, "Damage2"))

        ' The not-full replay has no battle details, so its window closes itself at once.
        Вызвать(второе, "OnKeyUp", New KeyEventArgs(Keys.PageDown))
        ДождатьсяЗакрытия(второе)
        Assert.Equal("c.wotreplay", ThisReplay.FileOnHdd.FileName)
        Assert.False(source.My.MyProject.Forms.frm_UI_BattleResult.Visible)

        Главное.ГорячиеКлавишиДругихФорм(New KeyEventArgs(Keys.Right), второе)
        Assert.Equal("c.wotreplay", ThisReplay.FileOnHdd.FileName)
    End Sub

    ''' <summary>
    ''' Each player gets a fakeName, and only Второй's differs from his name (Аноним_7). The table
    ''' first shows the names. After a click, the box is unchecked, Аноним_7 is shown, the anonim_2
    ''' column marks that row "True", and the selection stays on 101.
    ''' </summary>
    <Fact>
    Public Sub TheRealNamesSwitchShowsTheBattleNameOfAnAnonymousPlayer()
        Dim блок As String = Блок0()
        For Each имя In {"Автор", "Союзник", "Противник"}
            блок = блок.Replace($"""name"":""{имя}"",", $"""name"":""{имя}"",""fakeName"":""{имя}"",")
        Next
        блок = блок.Replace("""name"":""Второй"",", """name"":""Второй"",""fakeName"":""Аноним_7"",")
        Dim окно = Открыть(Записать("br_anonim.wotreplay", {блок, БлокИтогов()}, Nothing))
        Assert.Equal({"Противник[ENEMY]", "Второй"}, Столбец(окно.DataGridView2, "Player2"))

        Вызвать(окно.CheckBox_realNames, "OnClick", EventArgs.Empty)

        Assert.Equal({"Противник[ENEMY]", "Аноним_7"}, Столбец(окно.DataGridView2, "Player2"))
        Assert.False(окно.CheckBox_realNames.Checked)
        Assert.Equal({"", "True"}, Столбец(окно.DataGridView2, "anonim_2"))
        Assert.Equal("101", окно.выбранныйВТаблице_BattleID)
    End Sub

    <Fact>
    Public Sub AMedalsDescriptionOpensAboveTheStripAndGrowsWithItsText()
        Dim окно = Открыть(Записать("br_medal.wotreplay", {Блок0(), БлокИтогов()}, Nothing))
        ' The description holds a literal backslash-n, since VB strings have no escapes. The
        ' assertion expects real line breaks there, so the window must turn each "\n" into
        ' vbNewLine.
        ThisReplay.Arena.Gamers("101").Achievments.Add("warrior", New Cls_WR_AchievementInfo With {.NameRussian = "«Воин»", .DescRussian = "Уничтожить\nне менее\nшести машин"})
        Вызвать(окно.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(окно.DataGridView1.Columns("Player").Index, 0))

        Вызвать(окно.Picture_Achievements, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 450, 20, 0))

        Dim описание = окно.ФормаОписанияАчивки
        Assert.True(описание.Visible)
        Assert.Equal("«Воин»", описание.Label2.Text)
        Assert.StartsWith("Уничтожить" & vbNewLine & "не менее" & vbNewLine & "шести машин", описание.Label1.Text)
        ' The description window is taller than its description label, which shows that it grew
        ' with its texts. Its bottom must sit 2 px above the strip, counted as the form's Top plus
        ' the strip's Top.
        Assert.True(описание.Height > описание.Label1.Height)
        Assert.Equal(окно.Top + окно.Picture_Achievements.Top - 2, описание.Bottom)
        Вызвать(окно.Picture_Achievements, "OnMouseLeave", EventArgs.Empty)
        Assert.False(описание.Visible)
    End Sub

    <Fact>
    Public Sub OnlyADraggedReplayFileIsAccepted()
        Dim окно = Открыть(Записать("br_drag.wotreplay", {Блок0(), БлокИтогов()}, Nothing))
        ' Each drag starts with the opposite of the expected effect: None for the replay and Copy
        ' for the text file. That way each assertion proves the handler set the effect itself. The
        ' paths need not exist.
        Dim реплей As New DragEventArgs(New DataObject(DataFormats.FileDrop, {"/tmp/x.wotreplay"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Dim текст As New DragEventArgs(New DataObject(DataFormats.FileDrop, {"/tmp/x.txt"}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy)

        Вызвать(окно.DataGridView1, "OnDragEnter", реплей)
        Вызвать(окно, "OnDragEnter", текст)

        Assert.Equal(DragDropEffects.Copy, реплей.Effect)
        Assert.Equal(DragDropEffects.None, текст.Effect)
    End Sub

    ''' <summary>
    ''' Escape disposes the window at once, so unlike the arrow keys no wait for a timer is needed.
    ''' </summary>
    <Fact>
    Public Sub EscapeClosesTheWindow()
        Dim окно = Открыть(Записать("br_escape.wotreplay", {Блок0(), БлокИтогов()}, Nothing))

        Вызвать(окно, "OnKeyUp", New KeyEventArgs(Keys.Escape))

        Assert.True(окно.IsDisposed)
    End Sub

End Class
