Public Class Cls_PacketTypeSample
    Public Title As String
    Public Description As String
    ''' <summary>
    ''' Raw text as set by the caller; the setter also keeps MinimumClientVerLong in step so
    ''' ПодходитПоВерсии can compare numerically.
    ''' </summary>
    Private _MinimumClientVersion As String = ""
    ''' <summary>
    ''' Stays 0 while unset or when the text cannot be parsed, which lets every non-negative version
    ''' pass the lower bound.
    ''' </summary>
    Private MinimumClientVerLong As Long = 0
    Public Property MinimumClientVersion As String
        Get
            Return _MinimumClientVersion
        End Get
        Set(value As String)
            _MinimumClientVersion = value
            MinimumClientVerLong = ВычислитьLongВерсииКлиента(value)
        End Set
    End Property
    Private _MaximumClientVersion As String = ""
    ''' <summary>
    ''' A value of 0 is treated by ПодходитПоВерсии as "no upper limit", including when the text
    ''' fails to parse.
    ''' </summary>
    Private MaximumClientVerLong As Long = 0
    Public Property MaximumClientVersion As String
        Get
            Return _MaximumClientVersion
        End Get
        Set(value As String)
            _MaximumClientVersion = value
            MaximumClientVerLong = ВычислитьLongВерсииКлиента(value)
        End Set
    End Property
    ''' <summary>
    ''' Normalises text such as "v.1.2.3 #45" into a fixed-width key: the dotted part becomes six
    ''' two-digit groups and the part after the last space becomes a zero-padded suffix, giving
    ''' "01-02-03-00-00-00_00045".
    ''' </summary>
    Private Function ВычислитьУниверсальныйКлючВерсииКлиента(версия As String) As String
        версия = Replace(версия, "v.", "")
        Dim крайняя_версия As String = ""
        Dim массив_версий() As String = Split(версия, " ")
        If массив_версий.Count > 0 Then
            версия = массив_версий(0)
            крайняя_версия = If(массив_версий.Count > 1, массив_версий(массив_версий.Count - 1), "#0")
            Dim Версия_0000 As String = ""
            ' Pads the suffix including its "#" to six characters; any other length gets no
            ' padding, and the "#" is simply removed.
            Select Case крайняя_версия.Count
                Case 2
                    Версия_0000 = "_0000"
                Case 3
                    Версия_0000 = "_000"
                Case 4
                    Версия_0000 = "_00"
                Case 5
                    Версия_0000 = "_0"
                Case 6
                    Версия_0000 = "_"
            End Select
            крайняя_версия = Replace(крайняя_версия, "#", Версия_0000)
            массив_версий = Split(версия, ".")
            версия = ""
            ' Groups beyond those given become "00"; groups already two or more digits are kept as
            ' they are.
            For a = 0 To 5
                Dim версия_Part As String = "00"
                If массив_версий.Count > a Then
                    версия_Part = массив_версий(a)
                    If версия_Part.Count = 1 Then
                        версия_Part = "0" & версия_Part
                    End If
                End If
                версия = версия & версия_Part
                If a < 5 Then версия = версия & "-"
            Next
        End If
        Return версия & крайняя_версия
    End Function
    ''' <summary>
    ''' Removing the separators from the key turns "01-02-03-00-00-00_00045" into 1020300000000045,
    ''' so larger versions compare as larger numbers.
    ''' </summary>
    Private Function ВычислитьLongВерсииКлиента(версия As String) As Long
        Dim Версиятекст As String = ВычислитьУниверсальныйКлючВерсииКлиента(версия)
        Версиятекст = Replace(Версиятекст, "-", "")
        Версиятекст = Replace(Версиятекст, "_", "")
        Dim версия_long As Long = 0
        ' Any text that does not convert, for example letters in a group or a value too large for
        ' Long, yields 0.
        Try
            версия_long = Convert.ToInt64(Версиятекст)
        Catch ex As Exception
            'Не изз чего обрабатывать
        End Try
        Return версия_long
    End Function
    Public Function ПодходитПоВерсии(версия As Long) As Boolean
        If версия < MinimumClientVerLong Then
            Return False
        ElseIf MaximumClientVerLong > 0 AndAlso версия > MaximumClientVerLong Then
            Return False
        End If
        Return True
    End Function

    Public Function ПолучитьОписание() As String
        ' Every line of Description is indented by two spaces under the heading.
        Dim улучшеноеОписание As String = String.Format("Описание:{0}  {1}{2}{3}", vbNewLine,
                                                       Replace(Description, vbNewLine, String.Format("{0}  ", vbNewLine)),
                                                       vbNewLine, vbNewLine)
        улучшеноеОписание &= String.Format("Минимальная версия: {0}{1}", МинимальнаяВерсия(), vbNewLine)
        улучшеноеОписание &= String.Format("Максимальная версия: {0}{1}", МаксимальнаяВерсия(), vbNewLine)
        Return улучшеноеОписание
    End Function
    Public Function МинимальнаяВерсия() As String
        If _MinimumClientVersion = "" Then
            Return "Не ограничена"
        Else
            Return _MinimumClientVersion
        End If
    End Function
    Public Function МаксимальнаяВерсия() As String
        If _MaximumClientVersion = "" Then
            Return "Не ограничена"
        Else
            Return _MaximumClientVersion
        End If
    End Function

    Public Function КлючПакета() As String
        ' Joins type, length and both raw version strings with "|", so samples differing in any of
        ' them get different keys.
        Return String.Format("{0}|{1}|{2}|{3}",
                             ЗначениеДляСортировки(PacketType),
                             ЗначениеДляСортировки(PacketLen),
                             _MinimumClientVersion,
                             _MaximumClientVersion)
    End Function

    Public PacketType As Integer
    Public PacketLen As Integer
    ''' <summary>
    ''' Left-pads to five characters, so 42 becomes "00042" and text sorting matches numeric order
    ''' up to five digits; empty or longer input is returned unchanged.
    ''' </summary>
    Public Function ЗначениеДляСортировки(Input As String) As String
        Select Case Input.Count
            Case 1
                Input = String.Format("0000{0}", Input)
            Case 2
                Input = String.Format("000{0}", Input)
            Case 3
                Input = String.Format("00{0}", Input)
            Case 4
                Input = String.Format("0{0}", Input)
        End Select
        Return Input
    End Function

End Class
