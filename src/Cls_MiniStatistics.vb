''' <summary>
''' Plain holder for battle counters (battles, damage, frags, spotting, capture points, wins) plus a
''' vehicle type, level and tank_id; each starts at zero or empty.
''' </summary>
Public Class Cls_MiniStatistics

	Public Property battles As Integer = 0
	Public Property damage_dealt As Integer = 0
	Public Property frags As Integer = 0
	Public Property spotted As Integer = 0
	Public Property capture_points As Integer = 0
	Public Property dropped_capture_points As Integer = 0
	Public Property wins As Integer = 0

	Public Property vehicleType As String = ""
	Public Property vehicleLevel As Integer = 0

	Public Property tank_id As String = ""

End Class
