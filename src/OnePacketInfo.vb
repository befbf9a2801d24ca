''' <summary>
''' One stored packet with its header read out. Len leaves out the 8-byte header.
''' </summary>
Public Class OnePacketInfo
    Public Property Num As Integer
    Public Property Bytes As Byte()
    Public Property Len As Integer
    Public Property Type As Integer
    Public Property Time As Single
End Class
