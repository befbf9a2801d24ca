''' <summary>
''' Holds one raw data block and what is derived from it: unzipped bytes, packets, a zero packet
''' with its tags, chat text and moving coordinates. Flags track whether the block was read,
''' decrypted and processed.
''' </summary>
Public Class Cls_WR_BinaryPart

    Public Property ChatHistory As New List(Of String)
    Public Property ChatMessages As New List(Of String)
    Public Property ChatContent As String = ""
    Public Property IsDecrypted As Boolean = False
    Public Property IsProcessed As Boolean = False
    Public Property MovingCoordinates As New Dictionary(Of String, List(Of String))
    Public Property NotExist As Boolean = False
    ''' <summary>
    ''' Derived from NotExist and not stored separately.
    ''' </summary>
    Public Function Exist() As Boolean
        Exist = Not NotExist
    End Function
    Public Property Packets As New List(Of Byte())
    Public Property SourceDataBlock As Byte()
    Public Property SourceDataBlockGoodForRead As Boolean = False
    Public Property SourceDataBlockReaded As Boolean = False
    Public Property UnzippedDataBlock As Byte()
    Public Property ZeroPacket As Byte()
    Public Property ZeroPacketTags As New List(Of String)
    Public Property NeedWaitZeroPacketDecode As Boolean = False

End Class
