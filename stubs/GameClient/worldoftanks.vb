' STAND-IN: the game client's program (worldoftanks.exe), which can't be had here. Built by
' GameClient.vbproj into bin/Debug/net48/, which with the copied version.xml, game_info.xml and
' app_type.xml is a client folder as the program's client search expects it. Started with a
' replay's path (as the .wotreplay association starts the game), it appends the path to
' played_replays.txt beside itself and ends.
Imports System.IO
Imports System.Text

Module Program

    Sub Main(args As String())
        Dim журнал As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "played_replays.txt")
        File.AppendAllText(журнал, String.Join(" ", args) & Environment.NewLine, New UTF8Encoding(False))
    End Sub

End Module
