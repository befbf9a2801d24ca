''' <summary>
''' When the battle was: the replay's dateTime tag and the arena's creation time, and the forms
''' the other parts read them in.
''' </summary>
Public Class Cls_WR_RollDate
    Public Property DateTimeXml As Date
    Public Property ArenaCreateTime As Long

    Public ReadOnly Property Год As Integer
        Get
            Return DateTimeXml.Year
        End Get
    End Property

    ''' <summary>A sortable number, e.g. 20130618030000.</summary>
    Public ReadOnly Property ДатаКакЧисло As Long
        Get
            Return CLng(DateTimeXml.ToString("yyyyMMddHHmmss"))
        End Get
    End Property

    ''' <summary>For file and folder names, so it holds no colon.</summary>
    Public ReadOnly Property ДатаВремя As String
        Get
            Return DateTimeXml.ToString("yyyy.MM.dd HH.mm")
        End Get
    End Property

    ''' <summary>The date part of the game's own replay file names, e.g. 20210305_1407.</summary>
    Public ReadOnly Property ДатаВремяWG As String
        Get
            Return DateTimeXml.ToString("yyyyMMdd_HHmm")
        End Get
    End Property

    Public Function ДатаТекстом() As String
        Return DateTimeXml.ToString("dd.MM.yyyy HH:mm")
    End Function
End Class
