Imports System.IO

''' <summary>
''' The main window: opens a replay (the Open button, a file dropped on the window or a path on the
''' command line), shows its summary and opens the program's other windows.
''' </summary>
Partial Public Class frm_UI_Main

    ''' <summary>
    ''' The application title and the first three parts of its version, for example "Title 1.2.3"
    ''' for version 1.2.3.4.
    ''' </summary>
    Public ReadOnly Property программаИмяВерсия As String
        Get
            Return My.Application.Info.Title & " " & My.Application.Info.Version.ToString(3)
        End Get
    End Property

    ''' <summary>
    ''' The date is the executable file's last write time in dd.MM.yyyy form, so it changes whenever
    ''' that file is rewritten.
    ''' </summary>
    Public ReadOnly Property программаИмяВерсияДата As String
        Get
            Return программаИмяВерсия & " (" & File.GetLastWriteTime(Application.ExecutablePath).ToString("dd.MM.yyyy") & ")"
        End Get
    End Property

    ''' <summary>
    ''' ThisReplay is created first because everything else reads it, including ОткрытьРеплей below.
    ''' </summary>
    Private Sub frm_UI_Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ThisReplay = New Cls_WR__CurrentReplay
        Text = программаИмяВерсияДата
        ' CreateDirectory does nothing when the folder already exists, so these calls run on every
        ' start.
        Directory.CreateDirectory(GlobalPref.PrefsPath)
        Directory.CreateDirectory(GlobalPref.FontsPath)
        Dim путьКРеплею As String = ""
        ' "/dev" anywhere turns on developer mode. Every argument that names an existing file
        ' replaces the path, so the last one wins: "/dev a.wotreplay b.wotreplay" opens
        ' b.wotreplay with developer mode on.
        For Each аргумент As String In My.Application.CommandLineArgs
            If аргумент = "/dev" Then
                GlobalPref.РежимРазработчикаВключен = True
            ElseIf File.Exists(аргумент) Then
                путьКРеплею = аргумент
            End If
        Next
        ' This runs after the loop so that "/dev" takes effect wherever it stands among the
        ' arguments.
        Button_PacketsAnalyzer.Visible = GlobalPref.РежимРазработчикаВключен
        If путьКРеплею <> "" Then ОткрытьРеплей(путьКРеплею)
    End Sub

    Private Sub frm_UI_Main_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' loadingComplete becomes True only after the greeting has been offered, and the greeting
        ' is shown only while IsUserGreetingDone is False.
        If Not IsUserGreetingDone() Then Frm_DEV_UserGreeting.Show(Me)
        loadingComplete = True
    End Sub

    ''' <summary>
    ''' The path this window last opened. It stays "" until the first replay, which keeps
    ''' VisibleChanged from reading anything before then.
    ''' </summary>
    Private показанныйРеплей As String = ""

    ''' <summary>
    ''' The collection reads its replays into ThisReplay too, so the window's own replay is read
    ''' again when the window comes back.
    ''' </summary>
    Private Sub frm_UI_Main_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' The replay is read again only when ThisReplay now holds another file, so simply showing
        ' the window again costs nothing.
        If Visible AndAlso показанныйРеплей <> "" AndAlso ThisReplay.FileOnHdd.Adress <> показанныйРеплей Then ОткрытьРеплей(показанныйРеплей)
    End Sub

    ''' <summary>
    ''' Reads the replay for this window and shows what it holds.
    ''' </summary>
    Public Sub ОткрытьРеплей(путь As String)
        показанныйРеплей = путь
        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)
        ПоказатьРеплей()
    End Sub

    ''' <summary>
    ''' Each button follows the replay just read. Chat and Routes windows that are already open
    ''' either show the new replay's content or close when it has none.
    ''' </summary>
    Private Sub ПоказатьРеплей()
        TextBox_Summary.Text = ThisReplay.FileOnHdd.FileName & vbCrLf & СводкаРеплея() & vbCrLf & ThisReplay.GetErrorsText()
        Button_BattleResult.Enabled = ThisReplay.UI_Prefs.ПоказатьКнопкуДеталейБоя
        Button_Play.Enabled = ThisReplay.FileOnHdd.ThisIsReplay
        НайтиКлиентыИгры()
        Button_PacketsAnalyzer.Enabled = ThisReplay.BinaryPart.IsProcessed
        Button_Chat.Enabled = ThisReplay.BinaryPart.ChatContent <> ""
        Button_Routes.Enabled = ThisReplay.Arena.MapPrefs.СлойМаршрутовДляГлавнойФормы IsNot Nothing
        If Frm_UI_Chat.Visible Then
            If Button_Chat.Enabled Then Frm_UI_Chat.Показать() Else Frm_UI_Chat.Close()
        End If
        If Frm_UI_Routes.Visible Then
            If Button_Routes.Enabled Then Frm_UI_Routes.Показать() Else Frm_UI_Routes.Close()
        End If
    End Sub

    ''' <summary>
    ''' The replay's player, vehicle, map, mode, result, date and client version; empty when the
    ''' replay could not be read that far.
    ''' </summary>
    Private Function СводкаРеплея() As String
        ' A replay whose author is not among the arena's players yields an empty summary rather
        ' than failing on the lookups below.
        If Not ThisReplay.Arena.Gamers.ContainsKey(ThisReplay.Author.BattleId) Then Return ""
        Dim автор As Cls_WR_Gamer = ThisReplay.Arena.Gamers(ThisReplay.Author.BattleId)
        ' The summary names only the vehicle under the author's first key, even when he used
        ' several.
        Dim машина As Cls_WR_VehiclePreferences = автор.Vehicles(автор.GetVehiclesFirstKey()).Prefs
        Dim сводка As New Text.StringBuilder
        сводка.AppendLine("Игрок: " & автор.Name & If(автор.ClanAbbrev <> "", " [" & автор.ClanAbbrev & "]", ""))
        сводка.AppendLine("Машина: " & If(машина.Машина <> "", машина.Машина, автор.VehicleType))
        сводка.AppendLine("Карта: " & If(ThisReplay.Arena.MapPrefs.РусскоеИмяКарты <> "", ThisReplay.Arena.MapPrefs.РусскоеИмяКарты, ThisReplay.CommonTags("mapDisplayName")))
        сводка.AppendLine("Режим: " & ThisReplay.Arena.RollPrefs.ВидБоя)
        ' The result line is left out when the author's team has no entry in the results.
        If ThisReplay.RollResult.TeamsResult.ContainsKey(ThisReplay.Author.Team) Then
            сводка.AppendLine("Результат: " & ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБоя & " - " & ThisReplay.RollResult.TeamsResult(ThisReplay.Author.Team).РезультатБояРасширенно)
        End If
        сводка.AppendLine("Дата: " & ThisReplay.Arena.RollDate.ДатаТекстом())
        сводка.AppendLine("Версия клиента: " & ThisReplay.ClientVersion.GameName & " " & ThisReplay.ClientVersion.Basic)
        Return сводка.ToString()
    End Function

    Private Sub Button_Open_Click(sender As Object, e As EventArgs) Handles Button_Open.Click
        ' A cancelled dialog leaves the current replay shown.
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then ОткрытьРеплей(OpenFileDialog1.FileName)
    End Sub

    Private Sub frm_UI_Main_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        ' Any file drop is accepted here, whatever its extension.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub frm_UI_Main_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        ' Only the first of several dropped files is opened.
        Dim файлы As String() = e.Data.GetData(DataFormats.FileDrop)
        ОткрытьРеплей(файлы(0))
    End Sub

    Private Sub Button_BattleResult_Click(sender As Object, e As EventArgs) Handles Button_BattleResult.Click
        ' Closing first means the default instance is created anew, so its Load reads the current
        ' replay.
        If frm_UI_BattleResult.Visible Then frm_UI_BattleResult.Close()
        frm_UI_BattleResult.Show()
    End Sub

    Private Sub Button_Play_Click(sender As Object, e As EventArgs) Handles Button_Play.Click
        ВыбратьКлиентИВоспроизвести()
    End Sub

    Private Sub Button_ClientPaths_Click(sender As Object, e As EventArgs) Handles Button_ClientPaths.Click
        frm_UI_ClientPaths.Show()
    End Sub

    Private Sub Button_MyCollection_Click(sender As Object, e As EventArgs) Handles Button_MyCollection.Click
        ' The main window hides rather than closes, and its VisibleChanged handler restores its
        ' own replay when it is shown again.
        Hide()
        Frm_ReplaysManager.Show()
    End Sub

    Private Sub Button_Chat_Click(sender As Object, e As EventArgs) Handles Button_Chat.Click
        Frm_UI_Chat.Показать()
    End Sub

    Private Sub Button_Routes_Click(sender As Object, e As EventArgs) Handles Button_Routes.Click
        Frm_UI_Routes.Показать()
    End Sub

    Private Sub Button_PacketsAnalyzer_Click(sender As Object, e As EventArgs) Handles Button_PacketsAnalyzer.Click
        Frm_DEV_PacketsAnalyzer.Show()
    End Sub
End Class
