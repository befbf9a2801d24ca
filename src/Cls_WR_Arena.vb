''' <summary>
''' Holds the gamers of one battle, keyed by ID, along with the roll, date, server, map and per-team
''' preference objects. ЗаписатьУбийц walks every vehicle of every gamer and reads its killer and
''' death-reason tags. It records each kill on both sides: in the victim's result and in the
''' killer's result.
''' </summary>
Public Class Cls_WR_Arena

    Public Property Gamers As New Dictionary(Of String, Cls_WR_Gamer)
    Public Property TeamPrefs As New Dictionary(Of String, Cls_WR_TeamPreferences)
    Public Property RollPrefs As New Cls_WR_RollPreferences
    Public Property RollDate As New Cls_WR_RollDate
    Public Property ServerPrefs As New Cls_WR_ServerPreferences
    Public Property MapPrefs As New Cls_WR_MapPreferences

    Public Sub ЗаписатьУбийц()

        For Each gamerKey As String In Gamers.Keys
            For Each vehicleKey As String In Gamers(gamerKey).Vehicles.Keys
                If Gamers(gamerKey).Vehicles(vehicleKey).Tags.ContainsKey("killerID") Then
                    Dim killerID As String = Gamers(gamerKey).Vehicles(vehicleKey).Tags("killerID")
                    ' Killer IDs shorter than two characters are skipped, so an empty or one-digit
                    ' tag records no kill.
                    If Len(killerID) < 2 Then Continue For
                    ' "-1" is used when there is no deathReason tag; it is stored in the kill maps
                    ' but never added to the reason list.
                    Dim причинаУничтожения As String = "-1"
                    If Gamers(gamerKey).Vehicles(vehicleKey).Tags.ContainsKey("deathReason") Then
                        причинаУничтожения = Gamers(gamerKey).Vehicles(vehicleKey).Tags("deathReason")
                        ' The reason is parsed as an integer, and each distinct value is kept once
                        ' per gamer.
                        If Gamers(gamerKey).Result.ПричинаУничтожения.Contains(CInt(причинаУничтожения)) = False Then Gamers(gamerKey).Result.ПричинаУничтожения.Add(CInt(причинаУничтожения))
                    End If
                    ' Only the first reason seen for a killer/victim pair is kept; later vehicles
                    ' with the same pair are ignored.
                    If Gamers(gamerKey).Result.УбившиеЭтогоИгрока.ContainsKey(killerID) = False Then Gamers(gamerKey).Result.УбившиеЭтогоИгрока.Add(killerID, причинаУничтожения)
                    If Gamers(killerID).Result.УбитыеЭтимИгроком.ContainsKey(gamerKey) = False Then Gamers(killerID).Result.УбитыеЭтимИгроком.Add(gamerKey, причинаУничтожения)

                End If
            Next
        Next

    End Sub

End Class
