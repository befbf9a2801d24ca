''' <summary>
''' Known packet types: packet type → (Cls_PacketTypeSample.КлючПакета → sample). It holds what the
''' program itself reads from the packets; a length of -1 stands for any length.
''' </summary>
Public Class Cls_PacketTypesLibrary

    ''' <summary>
    ''' Each call builds a new library. Every entry goes through Добавить with length -1, so
    ''' НайтиОбразец matches these samples only in its any-length pass. Each sample is then filtered
    ''' by its client-version bounds.
    ''' </summary>
    Public Function Build() As Dictionary(Of Integer, Dictionary(Of String, Cls_PacketTypeSample))
        Dim library As New Dictionary(Of Integer, Dictionary(Of String, Cls_PacketTypeSample))
        Добавить(library, TypePacketID.ZeroPacket, "Нулевой пакет",
                 "Байты 18-21: кол-во байт до конца пакета." & vbNewLine &
                 "Далее длина и ник автора реплея, с 1.7.0 ещё длина и battleID." & vbNewLine &
                 "Далее теги боя: 85 - строка, 73 - число текстом, 74 - Int32, 75 - байт, 77 - Int16.")
        Добавить(library, 5, "Машина игрока",
                 "Координаты X, Z, Y (Single) с байта 26." & vbNewLine &
                 "При байте 12 = 6: углы корпуса с байта 38, ник игрока и код машины (UInt16).")
        ' Types 6, 50, 55, 61 share one title and description, and only the counter's offset
        ' differs: type 6 gives "UInt32 с байта 12", while type 50 gives "UInt32 с байта 8".
        For Each packetType In {6, 50, 55, 61}
            Добавить(library, packetType, "Пакет со счётчиком байт",
                     $"UInt32 с байта {If(packetType = 6, 12, 8)}: кол-во байт до конца пакета.")
        Next
        Добавить(library, TypePacketID.CoordinalsAndTime, "Координаты машины",
                 "Int32 с байта 8: battleID машины, затем Int32-разделитель (с 1.20 - два)." & vbNewLine &
                 "Если разделитель 0, далее X, Y, Z (Single).")
        Добавить(library, 24, "Версия клиента", "UInt32 с байта 8: длина строки; с байта 12: версия клиента.")
        Добавить(library, TypePacketID.ChatMessage_ForNew, "Сообщение чата",
                 "Int32 с байта 8: отправитель; с байта 12 до предпоследнего: текст сообщения.", maximum:="0.9.14")
        Добавить(library, TypePacketID.ChatMessage, "Сообщение чата",
                 "Int32 с байта 8: отправитель; с байта 12 до предпоследнего: текст сообщения.", minimum:="0.9.14")
        Return library
    End Function

    ''' <summary>
    ''' minimum and maximum are client-version strings passed unchanged to the sample's
    ''' MinimumClientVersion and MaximumClientVersion; they default to "".
    ''' </summary>
    Private Sub Добавить(library As Dictionary(Of Integer, Dictionary(Of String, Cls_PacketTypeSample)),
                         packetType As Integer, title As String, description As String,
                         Optional minimum As String = "", Optional maximum As String = "")
        Dim sample As New Cls_PacketTypeSample With {
            .PacketType = packetType, .PacketLen = -1, .Title = title, .Description = description,
            .MinimumClientVersion = minimum, .MaximumClientVersion = maximum}
        ' The inner dictionary is created on a type's first sample, so later samples of that type
        ' join it.
        If Not library.ContainsKey(packetType) Then library.Add(packetType, New Dictionary(Of String, Cls_PacketTypeSample))
        ' Dictionary.Add throws if a type already holds a sample with the same КлючПакета.
        library(packetType).Add(sample.КлючПакета(), sample)
    End Sub

End Class
