Imports System.IO
Imports System.Threading
Imports source

''' <summary>
''' Finding the game clients, matching them to the replay and playing it, as the main window does
''' after a replay is read, on two stand-in client folders written by the test (the stand-in game
''' program is stubs/GameClient, built before the tests).
''' </summary>
Public Class ClientsTests
    Implements IDisposable

    ''' <summary>
    ''' Saved when the test instance is built. Dispose puts it back after each test, because
    ''' СоздатьКлиенты points the setting at its own file.
    ''' </summary>
    Private ReadOnly ПрежнийФайлПутей As String = GlobalPref.ФайлПутейкКлиентам

    Public Sub Dispose() Implements IDisposable.Dispose
        GlobalPref.ФайлПутейкКлиентам = ПрежнийФайлПутей
    End Sub

    ''' <summary>
    ''' Walks up from the test's base directory until a built GameClient exe is found. If none is
    ''' found, it throws with the build command.
    ''' </summary>
    Private Shared Function СобранныйСтаб() As String
        Dim папка As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until папка Is Nothing
            Dim ехе = Path.Combine(папка.FullName, "stubs", "GameClient", "bin", "Debug", "net48", "worldoftanks.exe")
            If File.Exists(ехе) Then Return ехе
            папка = папка.Parent
        Loop
        Throw New FileNotFoundException("Build stubs/GameClient first: dotnet build stubs/GameClient/GameClient.vbproj")
    End Function

    ''' <summary>
    ''' Writes the client WoT_A (v.1.26.0.0 #1234, RU by game_info.xml, HD) and, deeper, MT_B
    ''' (v.1.26.0.0 #1240, EU by WoTLauncher.cfg, SD, tanki.exe), plus a folder without a client,
    ''' and points the client-folder list at them. Returns WoT_A's and MT_B's exe paths.
    ''' </summary>
    Private Shared Function СоздатьКлиенты() As String()
        ' A new GUID-named root on every call, so tests never share client folders.
        Dim корень = Path.Combine(Path.GetTempPath(), "ClientsTests_" & Guid.NewGuid().ToString("N"))
        Dim a = Path.Combine(корень, "Clients", "WoT_A")
        Dim b = Path.Combine(корень, "Clients", "Games", "MT_B")
        Directory.CreateDirectory(a)
        Directory.CreateDirectory(b)
        Directory.CreateDirectory(Path.Combine(корень, "Empty"))
        File.WriteAllText(Path.Combine(a, "version.xml"), "<version.xml>" & vbLf & vbTab & "<version>v.1.26.0.0 #1234</version>" & vbLf & "</version.xml>")
        File.WriteAllText(Path.Combine(a, "game_info.xml"), "<protocol><game><id>WOT.RU.PRODUCTION</id></game></protocol>")
        File.WriteAllText(Path.Combine(a, "app_type.xml"), "<protocol>" & vbLf & "<app_type>hd</app_type>" & vbLf & "</protocol>")
        File.Copy(СобранныйСтаб(), Path.Combine(a, "worldoftanks.exe"))
        ' B's version.xml is a single tabbed line, unlike A's full XML, so the search is tried on
        ' both layouts.
        File.WriteAllText(Path.Combine(b, "version.xml"), vbTab & "<version>v.1.26.0.0 #1240</version>")
        File.WriteAllText(Path.Combine(b, "WoTLauncher.cfg"), "<info><patch_info_urls><item>http://update.worldoftanks.eu/</item></patch_info_urls></info>")
        File.WriteAllText(Path.Combine(b, "app_type.xml"), "<app_type>sd</app_type>")
        ' B's program is named tanki.exe. The search is expected to key it by that path.
        File.Copy(СобранныйСтаб(), Path.Combine(b, "tanki.exe"))
        GlobalPref.ФайлПутейкКлиентам = Path.Combine(корень, "clients_paths")
        ' The client-folder list holds folders separated by "|". The Clients folder holds both
        ' clients at different depths, and Empty holds none.
        File.WriteAllText(GlobalPref.ФайлПутейкКлиентам, Path.Combine(корень, "Clients") & "|" & Path.Combine(корень, "Empty"))
        Return {Path.Combine(a, "worldoftanks.exe"), Path.Combine(b, "tanki.exe")}
    End Function

    Private Shared Sub ОткрытьРеплейВерсии(версия As String)
        ' A fresh replay with only its version set; this is all the client matching here reads.
        ThisReplay = New Cls_WR__CurrentReplay
        ThisReplay.ClientVersion.Basic = версия
    End Sub

    <Fact>
    Public Sub SearchFindsBothClientsWithVersionClusterAndType()
        Dim ехе = СоздатьКлиенты()
        ОткрытьРеплейВерсии("v.1.26.0.0 #1234")

        НайтиКлиентыИгры()

        Assert.Equal(2, AllMyClients.Count)
        Dim a = AllMyClients(ехе(0)), b = AllMyClients(ехе(1))
        ' ClientMods is the version without "v." and the build. Both clients are grouped under the
        ' key "1.26.0" in the order A, B.
        Assert.Equal({"v.1.26.0.0 #1234", "1.26.0.0", "RU", "HD"}, {a.ClientXml, a.ClientMods, a.ClientCluster, a.ClientType})
        Assert.Equal({"v.1.26.0.0 #1240", "1.26.0.0", "EU", "SD"}, {b.ClientXml, b.ClientMods, b.ClientCluster, b.ClientType})
        Assert.Equal(New List(Of String) From {ехе(0), ехе(1)}, AllMyClientsGroups("1.26.0"))
        Assert.Equal("Empty", Path.GetFileName(FoldersWithoutClient.Single()))
        ' A version line without a build number is read as it stands.
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(ехе(1)), "version.xml"), vbTab & "<version>v.1.26.0.0</version>")
        ' The trimmed version is read again after B's version line is rewritten without a build
        ' number.
        Assert.Equal("1.26.0.0", New Cls_WOT_клиент().ПолучитьУсечённуюВерсиюКлиентаИзXML(Path.GetDirectoryName(ехе(1))))
    End Sub

    <Fact>
    Public Sub ReplayMatchesItsClientFullyAndTheOtherPartly()
        Dim ехе = СоздатьКлиенты()
        ОткрытьРеплейВерсии("v.1.26.0.0 #1240")

        НайтиКлиентыИгры()

        ' Only B, build #1240, matches fully. A gets a partial score of 6, and the Play button
        ' turns PaleGreen.
        Assert.Equal({ехе(1)}, FullMatchedClients)
        Assert.Equal(6, PartialMatchedClients(ехе(0)))
        Assert.Equal(System.Drawing.Color.PaleGreen, source.My.MyProject.Forms.frm_UI_Main.Button_Play.BackColor)
    End Sub

    <Fact>
    Public Sub ReplayOfAnotherSpecialityFitsOnlyUnlikely()
        Dim ехе = СоздатьКлиенты()
        ОткрытьРеплейВерсии("v.1.26.0.0 Common Test #1236")

        НайтиКлиентыИгры()

        Assert.Empty(FullMatchedClients)
        ' A Common Test version matches no client fully. Both clients get a partial score of 101,
        ' and the button turns MistyRose.
        Assert.Equal({101, 101}, {PartialMatchedClients(ехе(0)), PartialMatchedClients(ехе(1))})
        Assert.Equal(System.Drawing.Color.MistyRose, source.My.MyProject.Forms.frm_UI_Main.Button_Play.BackColor)
    End Sub

    <Fact>
    Public Sub ClientsWindowBeforeAnyReplayListsClientsWithNoneFitting()
        ' With no replay at all, the clients window still lists both clients, and none of them
        ' counts as a full match.
        ThisReplay = Nothing
        СоздатьКлиенты()
        Dim главное As New frm_UI_Main()
        главное.Show()

        source.My.MyProject.Forms.frm_UI_ClientPaths.Show()
        Application.DoEvents()

        Assert.Equal(2, AllMyClients.Count)
        Assert.Empty(FullMatchedClients)
        Assert.NotEmpty(source.My.MyProject.Forms.frm_UI_ClientPaths.TreeView1.Nodes)
        ' The menu key opens the tree's menu without a right click: with no client hit it stays shut.
        source.My.MyProject.Forms.frm_UI_ClientPaths.ContextMenuStrip1.Show(source.My.MyProject.Forms.frm_UI_ClientPaths.TreeView1, System.Drawing.Point.Empty)
        Assert.False(source.My.MyProject.Forms.frm_UI_ClientPaths.ContextMenuStrip1.Visible)
        source.My.MyProject.Forms.frm_UI_ClientPaths.Close()
        главное.Close()
    End Sub

    <Fact>
    Public Sub PlayStartsTheOneFittingClientWithTheReplayPath()
        Dim ехе = СоздатьКлиенты()
        ОткрытьРеплейВерсии("v.1.26.0.0 #1234")
        ' The replay path has a space and Cyrillic letters in it. The program writes its arguments
        ' joined by a space, one line per start.
        ThisReplay.FileOnHdd.Adress = Path.Combine(Path.GetDirectoryName(GlobalPref.ФайлПутейкКлиентам), "мой бой.wotreplay")
        НайтиКлиентыИгры()

        source.My.MyProject.Forms.frm_UI_Main.ВыбратьКлиентИВоспроизвести()

        Dim журнал = Path.Combine(Path.GetDirectoryName(ехе(0)), "played_replays.txt")
        ' The client is started as a separate process, so the test polls up to 30 seconds for its
        ' log. It then waits another 200 ms so the write is done before the file is read.
        For i = 1 To 300
            If File.Exists(журнал) Then Exit For
            Thread.Sleep(100)
        Next
        Thread.Sleep(200)
        Assert.Equal({ThisReplay.FileOnHdd.Adress}, File.ReadAllLines(журнал))
        ' Only A, the one fully matching client, is expected to start; B must leave no log.
        Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(ехе(1)), "played_replays.txt")))
    End Sub

End Class
