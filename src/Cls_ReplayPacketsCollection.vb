''' <summary>
''' The packets of the open replay as the packet analyser browses them. Each stored packet is
''' [type Int32][time Single][payload], as ThisReplay.BinaryPart.Packets holds it.
''' </summary>
Public Class Cls_ReplayPacketsCollection

    ''' <summary>
    ''' The packet shown in the analyser. The form reads it before the first packet is loaded, so
    ''' it is never Nothing.
    ''' </summary>
    Public Property Loaded_Packet As New LoadedPacket

    ''' <summary>
    ''' Packet type → (sample key → sample), as Cls_PacketTypesLibrary.Build returns it.
    ''' </summary>
    Public Property PacketTypesLibrary As Dictionary(Of Integer, Dictionary(Of String, Cls_PacketTypeSample))

    ''' <summary>
    ''' Items for ComboBox_Type: item 0 is "----", then the type codes as text.
    ''' </summary>
    Public Property TypesForComboBox As String()

    Public Property MyPackets As New List(Of Byte())
    Public Property AllPacketsCount As Integer

    ''' <summary>
    ''' Packet type → (length without the 8-byte header → number of packets).
    ''' </summary>
    Public Property PacketsTypeLenDict As New Dictionary(Of Integer, Dictionary(Of Integer, Integer))

    ''' <summary>
    ''' Packet time at which battle second 0 starts.
    ''' </summary>
    Public Property StartBattleCorrector As Single

    Public Property AuthorId As Integer
    Public Property SuperID As Integer

    ''' <summary>
    ''' Player id → numbers of the packets that hold that id.
    ''' </summary>
    Public Property PacketsLists_ByGamers As New Dictionary(Of Integer, List(Of Integer))
    Public Property PacketsList_GamersOnly As New List(Of Integer)
    Public Property PacketsList_NotGamers As New List(Of Integer)
    Public Property PacketsList_SuperIdOnly As New List(Of Integer)
    Public Property PacketsList_SuperIdAndGamers As New List(Of Integer)
    Public Property GamersIdsList As New List(Of Integer)

    ''' <summary>
    ''' ComboBox_Gamer text → player battle id.
    ''' </summary>
    Public Property Gamers_ComboBox As New Dictionary(Of String, Integer)

    Public Sub AddPackets(packets As List(Of Byte()))
        Throw New NotImplementedException()
    End Sub

    Public Sub ЗагрузитьПакет(packetNum As Integer)
        Throw New NotImplementedException()
    End Sub

    Public Sub Loaded_Packet_Reset()
        Throw New NotImplementedException()
    End Sub

    Public Function GetGroupBoxTitle() As String
        Throw New NotImplementedException()
    End Function

    Public Function GetTitle() As String
        Throw New NotImplementedException()
    End Function

    Public Function GetDescription() As String
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The packet made current by ЗагрузитьПакет.
    ''' </summary>
    Public Class LoadedPacket
        Public Property Type As Integer
        ''' <summary>
        ''' The whole stored packet, header included.
        ''' </summary>
        Public Property CurrentPacket As Byte()
        ''' <summary>
        ''' Full byte count, header included; callers subtract 8.
        ''' </summary>
        Public Property CurrentPacketLen As Integer
        ''' <summary>
        ''' Index of the packet in MyPackets.
        ''' </summary>
        Public Property Numer As Integer
        ''' <summary>
        ''' Battle ids of the players found in the packet.
        ''' </summary>
        Public Property ИгрокиВПакете As New List(Of Integer)
    End Class

End Class
