Imports System.Diagnostics
Imports System.IO
Imports System.Threading
Imports source

''' <summary>
''' Player statistics as the battle-result window fetches them: the download for all players of
''' ThisReplay, then the statistics timer's per-account computation, against the stand-in
''' (stubs/StatisticsService) that the setting sStatisticsHost points at.
''' </summary>
Public Class StatisticsTests

    ''' <summary>Starts the stand-in, runs the download for these players (WG id → cluster) and
    ''' waits until each of them is ready.</summary>
    Private Shared Sub ПолучитьСтатистику(игроки As Dictionary(Of String, String))
        Dim сервис As New StatisticsService.StatisticsServer(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.json"))
        сервис.Start(18095)
        source.My.MySettings.Default("sStatisticsHost") = сервис.Address
        Try
            ThisReplay = New Cls_WR__CurrentReplay
            For Each игрок In игроки
                ThisReplay.Matrix.WgId_Cluster.Add(игрок.Key, игрок.Value)
            Next
            Application.DoEvents()
            Запустить_ПолучениеРезультатовИгрокаДляВсехУчастниковКатки()
            ЗапуститьТаймерСтатистики()
            Dim часы = Stopwatch.StartNew()
            Do Until игроки.Keys.All(Function(id) Аккаунты.ContainsKey(id) AndAlso Аккаунты(id).Готова) OrElse часы.Elapsed.TotalSeconds > 30
                Application.DoEvents()
                Thread.Sleep(20)
            Loop
        Finally
            source.My.MySettings.Default("sStatisticsHost") = ""
            сервис.Stop()
        End Try
    End Sub

    ' Expected values, from the formulas on accounts.json's numbers and the tables' rows:
    ' 500000001: T-34 (id 1, tier 5) 600 battles + AMX 50 100 (id 3137, tier 8) 400 battles, so tier
    ' 6.2; EFF 1248.2, WN8 1921.7. 500000002: T20 (1569, tier 7) 300 + Hummel (273, tier 6) 200,
    ' tier 6.6; EFF 956.8, WN8 1187.8.
    <Fact>
    Public Sub KnownAccountsGetTheirRatingsFromTheStandIn()
        ПолучитьСтатистику(New Dictionary(Of String, String) From {{"500000001", "RU"}, {"500000002", "eu"}})

        Dim ru = Аккаунты("500000001")
        Assert.True(ru.Готова And ru.АккаунтСуществует)
        Assert.Equal({1248, 1922}, {ru.EFF, ru.WN8})
        Assert.Equal("Тестер_RU", ru.NickName)
        Assert.Equal("RU", ru.Region)
        Assert.Equal(5100, ru.WGR)
        Assert.Equal(1000, ru.BattleCount)
        Assert.Equal(56.2F, ru.WinPercent)
        Assert.Equal(New Date(2023, 11, 14, 22, 13, 20), ru.LastBattleDate)

        Dim eu = Аккаунты("500000002")
        Assert.True(eu.Готова And eu.АккаунтСуществует)
        Assert.Equal({957, 1188}, {eu.EFF, eu.WN8})
        Assert.Equal("EU", eu.Region)
        Assert.Equal(49.6F, eu.WinPercent)
    End Sub

    <Fact>
    Public Sub UnknownAccountEndsReadyAsNotExisting()
        ПолучитьСтатистику(New Dictionary(Of String, String) From {{"500000099", "ru"}})

        Dim нет = Аккаунты("500000099")
        Assert.True(нет.Готова)
        Assert.False(нет.АккаунтСуществует)
        Assert.True(нет.Результаты.МигрантНаЕвро)
        Assert.Equal(0, нет.WN8)
    End Sub

    ' The battle result passes the win percentage as it is: 57.8 lies above the very good bound
    ' 57.77.
    <Fact>
    Public Sub WinPercentColourKeepsItsFraction()
        Assert.Equal(col_5_very_good, New Cls_WR_StatisticsCalculator().SetWINcolor(57.8F))
    End Sub

End Class
