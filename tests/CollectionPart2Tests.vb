Imports System.IO
Imports System.Reflection
Imports source

''' <summary>
''' My collection (Frm_ReplaysManager), part 2: columns, the tree and the filters, favourites, the
''' battle days and the ∑ window, on a folder of replays the test writes and scans.
''' </summary>
Public Class CollectionPart2Tests
    Implements IDisposable

    ''' <summary>
    ''' PrefsPath is a shared global, so its value before the test is kept here and put back in
    ''' Dispose; each test instance gets its own GUID-named temp root, so parallel or repeated runs
    ''' never share a prefs or replay folder.
    ''' </summary>
    Private ReadOnly прежниеНастройки As String = GlobalPref.PrefsPath
    Private ReadOnly корень As String = Path.Combine(Path.GetTempPath(), "collection2_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly папка As String = Path.Combine(корень, "replays")

    Public Sub New()
        GlobalPref.PrefsPath = Path.Combine(корень, "prefs")
        Directory.CreateDirectory(GlobalPref.PrefsPath)
        Directory.CreateDirectory(папка)
        ' MiniReplay_Files and MiniReplay_Datas are module-level indexes that outlive a window;
        ' they are emptied here so counts and rows seen by a test come only from the replays it
        ' writes itself.
        MiniReplay_Files.Clear()
        MiniReplay_Datas.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Frm_SummaryAndAverage is the project's default form instance, shared by all tests; it is
        ' closed here only when a test opened it, so the next test starts without it.
        If source.My.MyProject.Forms.Frm_SummaryAndAverage.Visible Then source.My.MyProject.Forms.Frm_SummaryAndAverage.Close()
        GlobalPref.PrefsPath = прежниеНастройки
        Directory.Delete(корень, True)
    End Sub

    ''' <summary>A replay of the battle at that time; battleType 2 is a training battle.</summary>
    Private Function Реплей(имя As String, дата As String, Optional вид As Integer = 1, Optional гусли As Integer = 0) As String
        ' The replay is first written to the temp folder by Записать and then moved in, so a file
        ' of the same name must not already exist in the replay folder, or File.Move throws.
        Dim путь = Path.Combine(папка, имя)
        ' The track-assist field is spliced in right after the first "spotted":1, which БлокИтогов
        ' writes into each vehicle record; with гусли 300 every vehicle gets
        ' "damageAssistedTrack":300.
        Dim итоги = БлокИтогов().Replace("""spotted"":1,", $"""spotted"":1,""damageAssistedTrack"":{гусли},")
        ' Both Replace calls depend on the literal date "05.03.2021 14:07:09" and "battleType":1
        ' inside Блок0; if either changes there, the replacement silently does nothing. With вид 1
        ' the second Replace leaves the text as it was.
        File.Move(Записать(имя, {Блок0().Replace("05.03.2021 14:07:09", дата).Replace("""battleType"":1", $"""battleType"":{вид}"), итоги}, Nothing), путь)
        Return путь
    End Function

    Private Shared Function Даты(окно As Frm_ReplaysManager) As String()
        ' The date column holds strings such as "2021-03-06 10:00:00", and the grid lists rows
        ' newest first, so this array is also the row order.
        Return окно.DGV.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(ColumnNames.Roll_DateTime).Value)).ToArray()
    End Function

    Private Shared Sub ВыбратьЯчейку(окно As Frm_ReplaysManager, строка As Integer, столбец As String)
        окно.DGV.CurrentCell = окно.DGV.Rows(строка).Cells(столбец)
    End Sub

    <Fact>
    Public Sub HiddenColumnStaysHiddenInANewWindowAndHelperColumnsNeverShow()
        Реплей("a.wotreplay", "05.03.2021 14:07:09")
        ' The file path and the row key are helper columns: whatever the column prefs say, they
        ' stay hidden.
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)
        Assert.False(окно.DGV.Columns(ColumnNames.FilePath).Visible)
        Assert.False(окно.DGV.Columns(ColumnNames.MiniKey).Visible)
        Assert.True(окно.DGV.Columns(ColumnNames.ResultDamage).Visible)
        Assert.Equal("Урон", окно.DGV.Columns(ColumnNames.ResultDamage).HeaderText)

        окно.CheckBox_Урон.Checked = False
        Assert.False(окно.DGV.Columns(ColumnNames.ResultDamage).Visible)
        окно.Dispose()

        окно = CollectionTests.ОткрытьОкно()
        Assert.False(окно.CheckBox_Урон.Checked)
        Assert.False(окно.DGV.Columns(ColumnNames.ResultDamage).Visible)
        окно.TabControl2.SelectedTab = окно.TabPage_ColumnsPrefs
        окно.Button_ResetToDefault.PerformClick()
        Assert.True(окно.CheckBox_Урон.Checked)
        Assert.True(окно.DGV.Columns(ColumnNames.ResultDamage).Visible)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub TreeNodePlusMinusAndComboFiltersLeaveTheRightRows()
        Реплей("r1.wotreplay", "05.03.2021 14:07:09")
        Реплей("r2.wotreplay", "06.03.2021 10:00:00")
        Реплей("t1.wotreplay", "07.03.2021 10:00:00", 2)
        ' Three replays: r1 and r2 are random battles (battleType 1) and t1 is a training battle
        ' (battleType 2), so the tree root counts 3 and the random-battle node counts 2.
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)
        Dim корень = окно.TreeView1.Nodes.Cast(Of TreeNode)().Single()
        Assert.Equal("Все реплеи (3)", корень.Text)

        окно.TreeView1.SelectedNode = корень.Nodes.Cast(Of TreeNode)().Single(Function(н) н.Text = "Случайный бой (2)")
        ' With the random-battle node chosen only r2 and r1 remain, newest first.
        Assert.Equal({"2021-03-06 10:00:00", "2021-03-05 14:07:09"}, Даты(окно))
        ВыбратьЯчейку(окно, 1, ColumnNames.Roll_DateTime)
        окно.Button_FilterMinus.PerformClick()
        Assert.Equal({"2021-03-06 10:00:00"}, Даты(окно))
        Assert.Equal("1", окно.Label_ПоказаноСтрок.Text)

        окно.Button_NoFilter.PerformClick()
        ' No filter clears the tree node choice and the value filters alike, bringing back all
        ' three rows, and the button greys out because nothing is left to clear.
        Assert.Equal(3, окно.DGV.Rows.Count)
        Assert.False(окно.Button_NoFilter.Enabled)
        ВыбратьЯчейку(окно, 0, ColumnNames.Roll_GameMode)
        окно.Button_Filter.PerformClick()
        Assert.Equal({"2021-03-07 10:00:00"}, Даты(окно))
        Assert.Equal({"Режим = Тренировочный бой"}, окно.CheckedListBox_Filters.Items.Cast(Of String)())

        ВыбратьЯчейку(окно, 0, ColumnNames.Roll_GameMode)
        ' Picking a game-mode cell shows ComboBox1 over it; the test expects all three rows in
        ' view after the combo is set to the random battle, not the two random ones alone.
        Assert.True(окно.ComboBox1.Visible)
        окно.ComboBox1.SelectedItem = "Случайный бой"
        Assert.Equal(3, окно.DGV.Rows.Count)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub FavouritesAreAddedShownAndDeleted()
        Dim путь = Реплей("fav.wotreplay", "05.03.2021 14:07:09")
        ' The favourites folder lies under the same temp root, so Dispose removes it along with
        ' the replays.
        Dim избранное = Path.Combine(корень, "favourites")
        Directory.CreateDirectory(избранное)
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)
        окно.ВыбратьПапкуИзбранного(избранное)

        ВыбратьЯчейку(окно, 0, ColumnNames.Roll_DateTime)
        окно.AddToFavouritesToolStripMenuItem.PerformClick()
        ' Adding to favourites copies the file into the favourites folder; the original still sits
        ' in the collection, as the last assertion shows.
        Assert.True(File.Exists(Path.Combine(избранное, "fav.wotreplay")))
        окно.Dispose()

        окно = CollectionTests.ОткрытьОкно()
        ' The chosen favourites folder is kept in the prefs and shown again by a new window.
        Assert.Equal(избранное, окно.Label_FavouriteFolder.Text)
        окно.TabControl1.SelectedTab = окно.TabPage_Fafourites
        ' On the favourites tab the grid lists the files in the favourites folder, so the row's
        ' path is the copy, not the replay in the collection folder.
        Assert.Equal(1, окно.DGV.Rows.Count)
        Assert.Equal(Path.Combine(избранное, "fav.wotreplay"), окно.DGV.Rows(0).Cells(ColumnNames.FilePath).Value)

        окно.DeleteAllSelectedFromFavourites(New List(Of String) From {Path.Combine(избранное, "fav.wotreplay")})
        ' Deleting from favourites empties that tab but leaves the collection's own file, which is
        ' row 0 again on the collection tab.
        Assert.Equal(0, окно.DGV.Rows.Count)
        окно.TabControl1.SelectedTab = окно.TabPage_MyCollection
        Assert.Equal(путь, окно.DGV.Rows(0).Cells(ColumnNames.FilePath).Value)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub DayButtonsStepBetweenBattleDaysAndMonths()
        Реплей("d1.wotreplay", "28.02.2021 10:00:00")
        Реплей("d2.wotreplay", "05.03.2021 10:00:00")
        Реплей("d3.wotreplay", "05.03.2021 12:00:00")
        Реплей("d4.wotreplay", "08.03.2021 10:00:00")
        ' Battle days here are 28.02 (d1), 05.03 (d2 and d3) and 08.03 (d4); 06.03 and 07.03 have
        ' no battle.
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)

        окно.Button_LastBattleDay.PerformClick()
        ' The last battle day is 08.03 with one replay; there is no later day, so the next-day
        ' button is disabled.
        Assert.Equal("08.03.2021", окно.Label_CurrentDay.Text)
        Assert.Equal(1, окно.DGV.Rows.Count)
        Assert.False(окно.Button_NextDay.Enabled)
        окно.Button_PrevDay.PerformClick()
        ' One step back skips the empty 07.03 and 06.03 and lands on 05.03, which holds two
        ' replays.
        Assert.Equal(2, окно.DGV.Rows.Count)
        окно.Button_PrevDay.PerformClick()
        Assert.Equal("28.02.2021", окно.Label_CurrentDay.Text)
        ' 28.02 is the first battle day, so the previous-day button is disabled there; stepping
        ' forward returns to 05.03, over the month boundary.
        Assert.False(окно.Button_PrevDay.Enabled)
        окно.Button_NextDay.PerformClick()
        Assert.Equal("05.03.2021", окно.Label_CurrentDay.Text)

        окно.CheckBox_Месяцы.Checked = True
        ' With months ticked the current day's month is shown as "03.2021" and all three March
        ' replays are in view.
        Assert.Equal("03.2021", окно.Label_CurrentDay.Text)
        Assert.Equal(3, окно.DGV.Rows.Count)
        окно.Button_NoFilter.PerformClick()
        ' No filter shows all four replays again.
        Assert.Equal(4, окно.DGV.Rows.Count)
        Assert.True(окно.Button_LastBattleDay.Visible)
        окно.Dispose()
    End Sub

    ''' <summary>The ∑ table's line with that name: its average and its total.</summary>
    Private Shared Function Строка(окно As Frm_ReplaysManager, имя As String) As OneStringOfResults
        ' The ∑ lines live in the private field StringsOfCurrentResults, read by reflection;
        ' renaming that field makes GetField return Nothing and the test fail.
        Dim строки As List(Of OneStringOfResults) = GetType(Frm_ReplaysManager).GetField("StringsOfCurrentResults", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(окно)
        ' Single throws if no line or more than one line has that name.
        Return строки.Single(Function(с) с.Name = имя)
    End Function

    <Fact>
    Public Sub SummaryShowsTheTotalsAndAveragesOfTheRowsInView()
        Реплей("s1.wotreplay", "05.03.2021 14:07:09", гусли:=300)
        Реплей("s2.wotreplay", "06.03.2021 10:00:00", гусли:=300)
        Реплей("s3.wotreplay", "07.03.2021 10:00:00", 2, 300)
        ' Each replay's author dealt 1500 damage, won with team 1 and has 300 track assist, so
        ' three rows give 4500 damage, 3 wins of 3 and 900 assist.
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)
        ' The marks assist counts from tier 5 on; the vehicle tables here give no tier.
        For Each мини In MiniReplay_Datas.Values
            мини.Roll_VehicleLevel = "5"
        Next
        окно.ЗапуститьПереЗагрузкуКоллекции()
        CollectionTests.Ждать(окно)

        окно.Button_Сумма.PerformClick()
        Dim сумма = source.My.MyProject.Forms.Frm_SummaryAndAverage
        Assert.True(сумма.Visible)
        ' The summary window is sized to its background image.
        Assert.Equal(сумма.Size, сумма.BackgroundImage.Size)
        Assert.Equal((1500).ToString("#,##0"), Строка(окно, "Урон, нанесено").Aver)
        ' The totals are written with a leading space and the averages without: 4500 / 3 rows =
        ' 1500 on average.
        Assert.Equal(" " & (4500).ToString("#,##0"), Строка(окно, "Урон, нанесено").Summ)
        Assert.Equal(" 3 из 3", Строка(окно, "Победы").Summ)
        ' Track assist is 300 in each of the three replays: 900 in total, 300 on average.
        Assert.Equal(" 900", Строка(окно, "Урон к отметке").Summ)
        Assert.Equal("300", Строка(окно, "Урон к отметке").Aver)
        Assert.NotEqual("0", Строка(окно, "WN8").Aver)

        ВыбратьЯчейку(окно, 2, ColumnNames.Roll_DateTime)
        окно.Button_Filter.PerformClick()
        Assert.Equal(" " & (1500).ToString("#,##0"), Строка(окно, "Урон, нанесено").Summ)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub RandomBattleColumnsAndAwardsStayEmptyInATrainingBattle()
        Реплей("r.wotreplay", "05.03.2021 14:07:09")
        Реплей("t.wotreplay", "06.03.2021 10:00:00", 2)
        Dim окно = CollectionTests.ОкноСПросканированнойПапкой(папка)

        ' Row 0 is the training battle because it is the newer one, 06.03.
        Dim тренировка = окно.DGV.Rows(0)
        Assert.Equal("2", тренировка.Cells(ColumnNames.ResultMarksOfMastery).Value)
        ' The cell still holds the value "2", yet its formatted text is empty in a training
        ' battle; the random battle in row 1 shows the same value as "2".
        Assert.Equal("", тренировка.Cells(ColumnNames.ResultMarksOfMastery).FormattedValue)
        Assert.Equal("", тренировка.Cells(ColumnNames.ResultAchievmentsCount).FormattedValue)
        Assert.Equal("2", окно.DGV.Rows(1).Cells(ColumnNames.ResultMarksOfMastery).FormattedValue)
        окно.Dispose()
    End Sub

End Class
