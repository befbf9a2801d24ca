''' <summary>
''' Stores a client version taken from the executable, XML and binary data, and derives normalized
''' forms from it. The setters do the work: FromBinary fills FromBinaryCleaned; Basic fills
''' Speciality, OnlyBuild, OnlyBuildInt and BasicNoBuild; TwoDots keeps the leading three-part
''' number. LevelOfClientVersion classifies LongDigits against one fixed threshold.
''' </summary>
Public Class Cls_WR_ClientVersion

    Public Property GameName As String = ""
    Private _FromExe As String = ""
    Private _FromBinary As String = ""
    Public Property FromExe As String
        Get
            Return _FromExe
        End Get
        Set(value As String)
            _FromExe = value
            ' Commas become dots and spaces are removed, so "1, 2" is stored as "1.2".
            _FromExe = Replace(_FromExe, ",", ".")
            _FromExe = Replace(_FromExe, " ", "")
        End Set
    End Property
    Public Property FromXml As String = ""
    Public Property FromBinaryCleaned As String = ""
    Public Property FromBinary As String
        Get
            Return _FromBinary
        End Get
        Set(value As String)
            _FromBinary = value
            ' qq ends at the index of the first digit, and the text before it is dropped;
            ' "v0.8.11" gives qq=1 and "0.8.11".
            Dim qq As Integer = -1
            For Each ch In value
                qq = qq + 1
                If Char.IsDigit(ch) Then
                    Exit For
                End If
            Next
            If qq > 0 Then
                value = Mid(value, qq + 1)
            End If
            ' A single '#' has its build re-joined as " #build", so "0.8.11#123" becomes "0.8.11
            ' #123"; with more than one '#', only the text before the first is kept.
            Dim izrez = Split(value, "#")
            value = izrez(0)
            If izrez.Count = 2 Then
                value = value & " #" & izrez(1)
            End If
            ' Only an exact match is rewritten, so a value carrying a build suffix passes through
            ' unchanged.
            Select Case value
                Case "0.8.110"
                    value = "0.8.11"
            End Select
            FromBinaryCleaned = value
        End Set
    End Property
    Public Property LongDigits As Long = 0
    Public Function LevelOfClientVersion() As Integer
        Dim n = 0
        ' Below the threshold gives 1 and above gives 2; a value exactly equal to it leaves 0.
        Select Case LongDigits
            Case Is < 1040100000000000
                n = 1
            Case Is > 1040100000000000
                n = 2
        End Select
        Return n
    End Function
    Public Property ForPlay As String = ""
    Public Property ForTankIcon As String = ""
    Public Property ForTankIconBig As String = ""
    Public Property ForTankDescr As String = ""
    Public Property ForMapMini As String = ""
    Public Property ForAchievementBig As String = ""
    Public Property ForMapStats As Long = 0
    Private _Basic As String = ""
    Public Property Basic As String
        Get
            Return _Basic
        End Get
        Set(value As String)
            _Basic = value
            ' With more than two space-separated parts, the text between the first and last part
            ' becomes Speciality: "1.2 Common Test #5" gives "Common Test".
            Dim разбитьНаОдинИНесколькоПробелов = Split(value, " ")
            If разбитьНаОдинИНесколькоПробелов.Count > 2 Then
                Dim СпециальностьВерсияПропуски = Replace(value, разбитьНаОдинИНесколькоПробелов(0), "")
                СпециальностьВерсияПропуски = Replace(СпециальностьВерсияПропуски, разбитьНаОдинИНесколькоПробелов(разбитьНаОдинИНесколькоПробелов.Count - 1), "")
                Speciality = Trim(СпециальностьВерсияПропуски)
            End If
            BasicNoBuild = ""
            Dim позиционнаяСистемаПоУмолчанию = Split(value, "#")
            If позиционнаяСистемаПоУмолчанию.Count > 0 Then
                ' OnlyBuild is "#" plus the text after the last '#': "1.2 #5" gives "#5" and
                ' OnlyBuildInt 5. If that text is not an integer, OnlyBuildInt keeps its previous
                ' value.
                OnlyBuild = "#" & позиционнаяСистемаПоУмолчанию(позиционнаяСистемаПоУмолчанию.Count - 1)
                Try
                    OnlyBuildInt = Convert.ToInt32(позиционнаяСистемаПоУмолчанию(позиционнаяСистемаПоУмолчанию.Count - 1))
                Catch ex As Exception : End Try
            End If
            ' This loop runs last because its Return leaves the setter. It collects the first run
            ' of digits and dots, dropping dots before any digit, so "v1.2.3 #45" gives "1.2.3".
            For Each ch In _Basic
                If Char.IsDigit(ch) Then
                    BasicNoBuild = BasicNoBuild & ch
                Else
                    Select Case ch
                        Case "."
                            If Len(BasicNoBuild) > 0 Then BasicNoBuild = BasicNoBuild & ch
                        Case Else
                            If Len(BasicNoBuild) > 0 Then Return
                    End Select
                End If
            Next
        End Set
    End Property
    Public Property BasicNoBuild As String = ""
    Public Property Speciality As String = ""
    Public Property OnlyBuild As String = ""
    Public Property OnlyBuildInt As Integer = -1
    Private _TwoDots As String = ""
    Public Property TwoDots As String
        Get
            Return _TwoDots
        End Get
        Set(value As String)
            Dim events As Integer = 0
            Dim startNumberFound As Boolean = False
            For counter As Integer = 0 To value.Count - 1
                Dim charr As String = value(counter)
                If Char.IsDigit(charr) Then startNumberFound = True
                If startNumberFound = True Then
                    If charr = "." Then
                        events = events + 1
                    ElseIf charr = " " Then
                        Exit Property
                    End If
                End If
                If events > 2 Then Exit Property
                If startNumberFound = True Then _TwoDots = _TwoDots & charr
            Next

        End Set
    End Property
End Class
