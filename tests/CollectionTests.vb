Imports System.IO
Imports System.Threading
Imports source

''' <summary>
''' My collection (Frm_ReplaysManager), part 1: a folder of replays the test writes is scanned into
''' the index, shown in the grid, saved and read back; a row opens in the main window or is deleted.
''' Each test has its own PrefsPath and replay folder.
''' </summary>
Public Class CollectionTests
    Implements IDisposable

    ''' <summary>
    ''' PrefsPath is a shared global; its earlier value is saved here and restored in Dispose, and
    ''' each instance uses its own GUID-named temp root.
    ''' </summary>
    Private ReadOnly прежниеНастройки As String = GlobalPref.PrefsPath
    Private ReadOnly корень As String = Path.Combine(Path.GetTempPath(), "collection_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly папка As String = Path.Combine(корень, "replays")

    Public Sub New()
        GlobalPref.PrefsPath = Path.Combine(корень, "prefs")
        Directory.CreateDirectory(GlobalPref.PrefsPath)
        Directory.CreateDirectory(папка)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        GlobalPref.PrefsPath = прежниеНастройки
        Directory.Delete(корень, True)
    End Sub

    ''' <summary>A full replay of the battle at the given time, written into the folder.</summary>
    Private Function Реплей(имя As String, Optional дата As String = "05.03.2021 14:07:09") As String
        Dim путь = Path.Combine(папка, имя)
        ' The replay is written to the temp folder by Записать and then moved into the replay
        ' folder; the date is swapped through the literal "05.03.2021 14:07:09" found in Блок0.
        File.Move(Записать(имя, {Блок0().Replace("05.03.2021 14:07:09", дата), БлокИтогов()}, Nothing), путь)
        Return путь
    End Function

    Friend Shared Sub Ждать(окно As Frm_ReplaysManager)
        ' The wait polls the message loop every 10 ms while a collection load runs or the
        ' new-files worker is busy; after 60 s it just returns without throwing, and the test's
        ' own assertions then fail.
        Dim срок = Date.Now.AddSeconds(60)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While (окно.ИдётЗагрузкаКоллекции OrElse окно.BW_AutoCheckForNewFiles.IsBusy) AndAlso Date.Now < срок
    End Sub

    ''' <summary>
    ''' The window is shown before waiting because the load it starts on showing runs while messages
    ''' are pumped; the other collection tests build their windows through here.
    ''' </summary>
    Friend Shared Function ОткрытьОкно() As Frm_ReplaysManager
        Dim окно As New Frm_ReplaysManager
        окно.Show()
        Ждать(окно)
        Return окно
    End Function

    ''' <summary>The folder as a dropped one is added, then scanned as the index button does.</summary>
    Friend Shared Function ОкноСПросканированнойПапкой(папка As String) As Frm_ReplaysManager
        ' Adding the folders alone does not scan them; the indexing call and the wait after it are
        ' both needed before the index and the grid have rows.
        Dim окно = ОткрытьОкно()
        окно.ДобавитьПапкиКоллекции({папка})
        окно.ЗапуститьИндексациюПапок()
        Ждать(окно)
        Return окно
    End Function

    <Fact>
    Public Sub ScanPutsEachReplayIntoIndexAndGridPastAnUnreadableFile()
        ' Three files lie in the folder: two replays, one with an upper-case extension, and a text
        ' file that is not a replay; the scan indexes the two replays and goes past the broken
        ' file.
        Dim первый = Реплей("first.wotreplay")
        Реплей("second.WOTREPLAY", "06.03.2021 10:00:00")
        File.WriteAllText(Path.Combine(папка, "broken.wotreplay"), "это не реплей")

        Dim окно = ОкноСПросканированнойПапкой(папка)

        Assert.EndsWith("Моя коллекция (бета-версия)", окно.Text)
        ' The index key is built from the battle date as yyyyMMddHHmmss, the map name and the
        ' author's account id: 05.03.2021 14:07:09, 02_malinovka and 10001.
        Assert.Equal("20210305140709_02_malinovka_10001", MiniReplay_Files(первый))
        Assert.Equal(2, MiniReplay_Files.Count)
        Assert.Equal(2, MiniReplay_Datas.Count)
        Assert.Equal(2, окно.DGV.Rows.Count)
        ' The scanned folder list is stored in the prefs folder as "mycollection_folders", one
        ' path per line.
        Assert.Equal({папка}, File.ReadAllLines(Path.Combine(GlobalPref.PrefsPath, "mycollection_folders")))
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub SameBattleInTwoFilesIsOneReplayWithTwoFiles()
        Реплей("copy1.wotreplay")
        Реплей("copy2.wotreplay")

        ' Both copies have the same date, map and author, so they share one key: the file index
        ' has two entries and the replay data one, while the grid still shows a row per file.
        Dim окно = ОкноСПросканированнойПапкой(папка)

        Assert.Equal(2, MiniReplay_Files.Count)
        Assert.Equal(1, MiniReplay_Datas.Count)
        Assert.Equal(2, окно.DGV.Rows.Count)
        Assert.Equal("Размер индекса коллекции: файлов - 2, реплеев - 1", окно.Label_IndexSize.Text)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub SavedIndexLoadsIntoANewWindow()
        Dim путь = Реплей("saved.wotreplay")
        File.WriteAllText(Path.Combine(папка, "broken.wotreplay"), "это не реплей")
        ОкноСПросканированнойПапкой(папка).Dispose()
        ' The record is taken after the scanning window is disposed, and both indexes are cleared
        ' so the next window can fill them only by loading the saved index.
        Dim запись As String = MiniReplay_Datas.Values.Single().GetJson()
        MiniReplay_Files.Clear()
        MiniReplay_Datas.Clear()

        Dim окно = ОткрытьОкно()

        ' The loaded record must match the saved one exactly, JSON for JSON, and the broken file
        ' has no entry to load.
        Assert.Equal(запись, MiniReplay_Datas(MiniReplay_Files(путь)).GetJson())
        Assert.Equal(1, окно.DGV_Folders.Rows.Count)
        Assert.Equal(1, окно.DGV.Rows.Count)
        Assert.Equal(путь, окно.DGV.Rows(0).Cells(ColumnNames.FilePath).Value)
        Assert.Equal("05.03.2021", окно.DGV.Rows(0).Cells(ColumnNames.Roll_Date).Value)
        ' The damage cell holds the number 1500, not a string.
        Assert.Equal(1500, окно.DGV.Rows(0).Cells(ColumnNames.ResultDamage).Value)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub DeletedReplayGoesToTrashAndStaysOutOfSavedIndex()
        Dim удаляемый = Реплей("deleted.wotreplay")
        Реплей("kept.wotreplay", "06.03.2021 10:00:00")
        Dim окно = ОкноСПросканированнойПапкой(папка)

        окно.DeleteAllSelectedFromCollection(New List(Of String) From {удаляемый})
        Ждать(окно)
        Assert.Equal(1, окно.DGV.Rows.Count)
        окно.Close()

        Assert.False(File.Exists(удаляемый))
        ' The deleted replay is moved into the "trash" folder under the prefs path, so the test
        ' can still find it there.
        Assert.True(File.Exists(Path.Combine(GlobalPref.PrefsPath, "trash", "deleted.wotreplay")))
        Load_MiniReplay_Files_FromFile()
        Assert.Equal(1, MiniReplay_Files.Count)
        Assert.False(MiniReplay_Files.ContainsKey(удаляемый))
        ' The main window is the shared default instance; it is hidden so it does not stay open
        ' for later tests.
        source.My.MyProject.Forms.frm_UI_Main.Hide()
    End Sub

    <Fact>
    Public Sub RowOpensItsReplayInTheMainWindow()
        Реплей("opened.wotreplay")
        Dim окно = ОкноСПросканированнойПапкой(папка)

        окно.ОткрытьРеплейВГлавнойФорме(0)

        Dim главное = source.My.MyProject.Forms.frm_UI_Main
        Assert.True(главное.Visible)
        ' The main window's summary begins with the file name and names the author with his clan
        ' tag.
        Assert.StartsWith("opened.wotreplay", главное.TextBox_Summary.Text)
        Assert.Contains("Игрок: Автор [CLAN]", главное.TextBox_Summary.Text)
        главное.Hide()
        окно.Dispose()
    End Sub

End Class
