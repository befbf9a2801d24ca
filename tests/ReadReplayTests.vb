Imports System.IO
Imports System.Text
Imports source

''' <summary>
''' Replay files the tests write themselves: a battle of four players in two teams, the author
''' (battle id 101, account 10001) in a squad with 102; the first block alone makes a not-full
''' replay, with the results block a full one.
''' </summary>
Friend Module ТестовыеРеплеи
    ''' <summary>
    ''' Per player: battle id, account id, name, team, vehicle, clan, prebattle id, damage, kills
    ''' and whether alive at the end. 101 and 102 share prebattle id 55, so they form the author's
    ''' squad, while both enemies have 0.
    ''' </summary>
    Private ReadOnly Игроки As String(,) = {
        {"101", "10001", "Автор", "1", "ussr:R04_T-34", "CLAN", "55", "1500", "2", "true"},
        {"102", "10002", "Союзник", "1", "germany:G04_PzVIB_Tiger_II", "", "55", "800", "0", "true"},
        {"201", "20001", "Противник", "2", "usa:A05_M4_Sherman", "ENEMY", "0", "600", "1", "false"},
        {"202", "20002", "Второй", "2", "uk:GB20_Crusader", "", "0", "200", "0", "false"}}

    Public Function Блок0(Optional версия As String = "World of Tanks v.1.21.0.0 #1234") As String
        ' The vehicles object is keyed by battle id, each with the player's name, team, vehicle,
        ' clan and prebattle id.
        Dim машины = String.Join(",", Enumerable.Range(0, 4).Select(Function(i) $"""{Игроки(i, 0)}"":{{""name"":""{Игроки(i, 2)}"",""team"":{Игроки(i, 3)},""vehicleType"":""{Игроки(i, 4)}"",""clanAbbrev"":""{Игроки(i, 5)}"",""isAlive"":true,""isTeamKiller"":false,""prebattleID"":{Игроки(i, 6)},""badges"":[[],[]]}}"))
        ' Other test helpers swap parts of this text by plain Replace, through the literal date
        ' "05.03.2021 14:07:09" and "battleType":1, so those two must stay exactly as written
        ' here.
        Return $"{{""playerName"":""Автор"",""playerID"":10001,""playerVehicle"":""ussr:R04_T-34"",""dateTime"":""05.03.2021 14:07:09"",""mapName"":""02_malinovka"",""mapDisplayName"":""Малиновка"",""clientVersionFromXml"":""{версия}"",""serverName"":""EU1"",""battleType"":1,""gameplayID"":""ctf"",""vehicles"":{{{машины}}}}}"
    End Function

    Public Function БлокИтогов() As String
        ' Only the author (i = 0) gets an award, [79,2]; each vehicle record has "spotted":1, the
        ' spot where the collection tests splice in their track-assist field.
        Dim машины = String.Join(",", Enumerable.Range(0, 4).Select(Function(i) $"""{Игроки(i, 0)}"":[{{""accountDBID"":{Игроки(i, 1)},""team"":{Игроки(i, 3)},""damageDealt"":{Игроки(i, 7)},""kills"":{Игроки(i, 8)},""spotted"":1,""typeCompDescr"":{3329 + i},""deathReason"":-1,""achievements"":[{If(i = 0, "[79,2]", "")}]}}]"))
        Dim счета = String.Join(",", Enumerable.Range(0, 4).Select(Function(i) $"""{Игроки(i, 1)}"":{{""name"":""{Игроки(i, 2)}"",""team"":{Игроки(i, 3)},""prebattleID"":{Игроки(i, 6)}}}"))
        ' The end-of-battle state is keyed by battle id: the enemies are dead, and kills give team
        ' 1 2 frags and team 2 1, hence the score "2:1".
        Dim конец = String.Join(",", Enumerable.Range(0, 4).Select(Function(i) $"""{Игроки(i, 0)}"":{{""isAlive"":{Игроки(i, 9)},""frags"":{Игроки(i, 8)}}}"))
        ' The results block is an array of three: the results with common, personal, players and
        ' vehicles, then the end state per vehicle, then an empty object; winnerTeam 1 makes the
        ' author's team the winner.
        Return $"[{{""arenaUniqueID"":123,""common"":{{""finishReason"":1,""winnerTeam"":1,""duration"":420}},""personal"":{{""avatar"":{{""credits"":20000,""xp"":500}}}},""players"":{{{счета}}},""vehicles"":{{{машины}}},""avatars"":{{}}}},{{{конец}}},{{}}]"
    End Function

    Public Function Записать(имя As String, блоки As String(), бинарнаяЧасть As Byte()) As String
        ' The file is written to the temp folder under the given name, so writing the same name
        ' again overwrites it.
        Dim путь As String = Path.Combine(Path.GetTempPath(), имя)
        Using writer As New BinaryWriter(File.Create(путь))
            ' BinaryWriter writes these integers little-endian: the header number, then the block
            ' count, then each block as its UTF-8 byte length followed by the bytes.
            writer.Write(&H11343212)
            writer.Write(блоки.Length)
            For Each блок In блоки
                Dim байты = Encoding.UTF8.GetBytes(блок)
                writer.Write(байты.Length)
                writer.Write(байты)
            Next
            ' With a binary part the file gains its length and then a zero integer before the
            ' bytes; with Nothing the file ends after the blocks.
            If бинарнаяЧасть IsNot Nothing Then
                writer.Write(бинарнаяЧасть.Length)
                writer.Write(0)
                writer.Write(бинарнаяЧасть)
            End If
        End Using
        Return путь
    End Function
End Module

''' <summary>
''' Reading a replay file as the main window and the collection read it.
''' </summary>
Public Class ReadReplayTests

    <Fact>
    Public Sub MainWindowShowsTheReplaysSummary()
        Dim путь = Записать("full.wotreplay", {Блок0(), БлокИтогов()}, Nothing)
        Dim окно As New frm_UI_Main

        окно.ОткрытьРеплей(путь)

        Assert.Contains("Игрок: Автор [CLAN]", окно.TextBox_Summary.Text)
        Assert.Contains("Результат: ПОБЕДА!", окно.TextBox_Summary.Text)
        ' The date is shown to the minute.
        Assert.Contains("Дата: 05.03.2021 14:07", окно.TextBox_Summary.Text)
        Assert.True(окно.Button_BattleResult.Enabled)
        окно.Dispose()
    End Sub

    <Fact>
    Public Sub FileThatIsNotAReplayEndsWithItsError()
        Dim путь As String = Path.Combine(Path.GetTempPath(), "not_a_replay.wotreplay")
        File.WriteAllText(путь, "это не реплей")

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)

        Assert.False(ThisReplay.FileOnHdd.ThisIsReplay)
        ' A file that is not a replay is still read without throwing, and the reader keeps the
        ' error text.
        Assert.Contains("не является реплеем", ThisReplay.GetErrorsText())
    End Sub

    <Fact>
    Public Sub NotFullReplayGivesGamersAuthorVersionAndBinaryPart()
        Dim путь = Записать("notfull.wotreplay", {Блок0()}, {1, 2, 3, 4, 5, 6, 7, 8, 9})

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForUI)

        Assert.True(ThisReplay.FileOnHdd.IsNotFullReplay)
        ' The bytes after the blocks come back unchanged as the binary part's source block.
        Assert.Equal(New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9}, ThisReplay.BinaryPart.SourceDataBlock)
        Assert.Equal(4, ThisReplay.Arena.Gamers.Count)
        Assert.Equal(2, ThisReplay.Arena.TeamPrefs("2").ИгрокиЭтойКоманды.Count)
        Assert.Equal("101", ThisReplay.Author.BattleId)
        Assert.Equal("1", ThisReplay.Author.Team)
        ' The colon in the vehicle name "ussr:R04_T-34" becomes a dash.
        Assert.Equal("ussr-R04_T-34", ThisReplay.Arena.Gamers("101").VehicleType)
        Assert.Equal("1.21.0.0", ThisReplay.ClientVersion.BasicNoBuild)
        Assert.Equal(1234, ThisReplay.ClientVersion.OnlyBuildInt)
        Assert.True(ThisReplay.ClientVersion.LongDigits > 1190000000000000)
        ' The server name "EU1" gives the cluster "EU".
        Assert.Equal("EU", ThisReplay.Arena.ServerPrefs.ServerCluster)
        Assert.Equal(2021, ThisReplay.Arena.RollDate.Год)
    End Sub

    <Fact>
    Public Sub FullReplayGivesResultsSquadAwardsAndCollectionRecord()
        Dim путь = Записать("full_manager.wotreplay", {Блок0(), БлокИтогов()}, Nothing)

        ПрочитатьРеплей(путь, GlobalPref.ReadModes.ForManager)

        ' This file was written with no binary part.
        Assert.True(ThisReplay.BinaryPart.NotExist)
        Assert.Equal("ПОБЕДА!", ThisReplay.RollResult.TeamsResult("1").РезультатБоя)
        Assert.Equal("Вся техника противника уничтожена", ThisReplay.RollResult.TeamsResult("1").РезультатБояРасширенно)
        ' Only 102 shares the author's prebattle id 55, so he is the author's one squad mate.
        Assert.Equal({"102"}, ThisReplay.Author.Squaders)
        ' The matrix holds one account-to-battle-id pair per player, four in all.
        Assert.Equal(4, ThisReplay.Matrix.WgId_BattleId.Count)
        Assert.Equal(1500, ThisReplay.Arena.Gamers("101").Result.НанесеноУрона)
        Assert.Equal("false", ThisReplay.Arena.Gamers("201").Tags("isAlive_END"))
        Assert.Equal(2, ThisReplay.Author.Result.ПолученаСтепень)
        Assert.Equal("20210305140709_02_malinovka_10001", ThisReplay.MiniReplay.MiniKey)
        Assert.Equal(1, ThisReplay.MiniReplay.ResultItsWin)
        Assert.Equal("2:1", ThisReplay.MiniReplay.Roll_BattleScore)
    End Sub

    <Fact>
    Public Sub TeamPositionsGoFromTheHighestTierDown()
        ' A fresh replay object is set up by hand, with only the gamers and their vehicle tiers,
        ' so the sorting is tested apart from file reading.
        ThisReplay = New Cls_WR__CurrentReplay
        For Each уровень In {"1", "2", "3"}
            Dim игрок As New Cls_WR_Gamer With {.Name = "Игрок" & уровень, .Team = "1"}
            игрок.Vehicles.Add("0", New Cls_WR_GamerVehicle)
            игрок.Vehicles("0").Prefs.УровеньМашины = уровень
            ThisReplay.Arena.Gamers.Add(уровень, игрок)
        Next

        Enrich_Sorting()

        ' Positions count from the highest tier down: tier 3 gets position 1 and tier 1 position
        ' 3.
        Assert.Equal({3, 2, 1}, {"1", "2", "3"}.Select(Function(ключ) ThisReplay.Arena.Gamers(ключ).ПозицияВкоманде))
    End Sub

End Class
