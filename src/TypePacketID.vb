''' <summary>
''' Packet types of the replay's binary part (the Int32 after each packet's length).
''' </summary>
Public Structure TypePacketID
    Public Const ZeroPacket As Integer = 0
    Public Const CoordinalsAndTime As Integer = 10
    ''' <summary>Chat before client 0.9.14.</summary>
    Public Const ChatMessage_ForNew As Integer = 31
    Public Const ChatMessage As Integer = 35
End Structure
