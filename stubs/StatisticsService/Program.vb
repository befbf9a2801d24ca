' STAND-IN: a local replacement for the game's statistics web service (the hosts api.tanki.su and
' api.worldoftanks.*), which can't be reached here. It answers /wot/account/info/ and
' /wot/tanks/stats/ on 127.0.0.1 from accounts.json. The program is pointed at it by its setting
' sStatisticsHost, e.g. http://127.0.0.1:8095.
'
' Start: mono StatisticsService.exe [port] [accounts.json]   (port 8095 and the accounts.json beside
' the exe by default). It runs until it is stopped.
Imports System.IO
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8095)
        Dim accountsFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "accounts.json"))
        Dim server As New StatisticsServer(accountsFile)
        server.Start(port)
        Console.WriteLine("Statistics stand-in at " & server.Address & " (" & accountsFile & ")")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
