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
    ''' <summary>
    ''' A fixed id that is no player's battle id.
    ''' </summary>
    Public Property SuperID As Integer = Integer.MaxValue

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

    ''' <summary>
    ''' Takes the replay's packets and counts them by type and length. A type of -1 is kept as 255,
    ''' as the filters and the type combo show it.
    ''' </summary>
    Public Sub AddPackets(packets As List(Of Byte()))
        MyPackets = packets
        AllPacketsCount = packets.Count
        PacketsTypeLenDict.Clear()
        For Each packet In packets
            Dim packetType As Integer = ТипПакета(packet)
            Dim packetLen As Integer = packet.Length - 8
            If Not PacketsTypeLenDict.ContainsKey(packetType) Then PacketsTypeLenDict.Add(packetType, New Dictionary(Of Integer, Integer))
            If PacketsTypeLenDict(packetType).ContainsKey(packetLen) Then
                PacketsTypeLenDict(packetType)(packetLen) += 1
            Else
                PacketsTypeLenDict(packetType).Add(packetLen, 1)
            End If
        Next
        Dim types As New List(Of Integer)(PacketsTypeLenDict.Keys)
        types.Sort()
        Dim items As New List(Of String) From {"----"}
        For Each packetType In types
            items.Add(packetType.ToString())
        Next
        TypesForComboBox = items.ToArray()
        ' Battle second 0 is the time of the first packet.
        StartBattleCorrector = If(AllPacketsCount > 0, BitConverter.ToSingle(packets(0), 4), 0)
    End Sub

    ''' <summary>
    ''' Makes packet packetNum the Loaded_Packet and finds the players whose battle id stands in it
    ''' as an Int32 at any offset from 1 on, as the player indexing finds them.
    ''' </summary>
    Public Sub ЗагрузитьПакет(packetNum As Integer)
        Dim packet As Byte() = MyPackets(packetNum)
        Dim loaded As New LoadedPacket With {
            .Numer = packetNum,
            .CurrentPacket = packet,
            .CurrentPacketLen = packet.Length,
            .Type = ТипПакета(packet)}
        For Each battleId As String In ThisReplay.Arena.Gamers.Keys
            Dim id As Integer
            If Not Integer.TryParse(battleId, id) Then Continue For
            For pos = 1 To packet.Length - 4
                If BitConverter.ToInt32(packet, pos) = id Then
                    loaded.ИгрокиВПакете.Add(id)
                    Exit For
                End If
            Next
        Next
        Loaded_Packet = loaded
    End Sub

    ''' <summary>
    ''' Forgets the loaded packet (Numer -1), so a forward search from it starts at packet 0.
    ''' </summary>
    Public Sub Loaded_Packet_Reset()
        Loaded_Packet = New LoadedPacket
    End Sub

    Public Function GetGroupBoxTitle() As String
        Return $"Пакет № {Loaded_Packet.Numer} из {AllPacketsCount}"
    End Function

    ''' <summary>
    ''' Type-length (full length), e.g. "8-100 (108)".
    ''' </summary>
    Public Function GetTitle() As String
        Return $"{Loaded_Packet.Type}-{Loaded_Packet.CurrentPacketLen - 8} ({Loaded_Packet.CurrentPacketLen})"
    End Function

    ''' <summary>
    ''' The packet's time and the library's description of its type: the sample of its length, else
    ''' the sample for any length, that fits the replay's client version.
    ''' </summary>
    Public Function GetDescription() As String
        Dim packetTime As Single = BitConverter.ToSingle(Loaded_Packet.CurrentPacket, 4)
        Dim description As String = $"Время: {packetTime} сек. (секунда боя {packetTime - StartBattleCorrector}){vbNewLine}{vbNewLine}"
        Dim sample As Cls_PacketTypeSample = НайтиОбразец(Loaded_Packet.Type, Loaded_Packet.CurrentPacketLen - 8)
        If sample Is Nothing Then Return description & "Тип пакета не описан"
        Return description & sample.Title & vbNewLine & sample.ПолучитьОписание()
    End Function

    Private Function НайтиОбразец(packetType As Integer, packetLen As Integer) As Cls_PacketTypeSample
        If PacketTypesLibrary Is Nothing OrElse Not PacketTypesLibrary.ContainsKey(packetType) Then Return Nothing
        For Each wantedLen In {packetLen, -1}
            For Each sample In PacketTypesLibrary(packetType).Values
                If sample.PacketLen = wantedLen AndAlso sample.ПодходитПоВерсии(ThisReplay.ClientVersion.LongDigits) Then Return sample
            Next
        Next
        Return Nothing
    End Function

    Private Shared Function ТипПакета(packet As Byte()) As Integer
        Dim packetType As Integer = BitConverter.ToInt32(packet, 0)
        Return If(packetType = -1, 255, packetType)
    End Function

    ''' <summary>
    ''' The packet made current by ЗагрузитьПакет.
    ''' </summary>
    Public Class LoadedPacket
        Public Property Type As Integer
        ''' <summary>
        ''' The whole stored packet, header included.
        ''' </summary>
        Public Property CurrentPacket As Byte() = {}
        ''' <summary>
        ''' Full byte count, header included; callers subtract 8.
        ''' </summary>
        Public Property CurrentPacketLen As Integer
        ''' <summary>
        ''' Index of the packet in MyPackets; -1 while none is loaded.
        ''' </summary>
        Public Property Numer As Integer = -1
        ''' <summary>
        ''' Battle ids of the players found in the packet.
        ''' </summary>
        Public Property ИгрокиВПакете As New List(Of Integer)
    End Class

End Class
