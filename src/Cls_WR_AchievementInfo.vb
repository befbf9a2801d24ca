''' <summary>
''' Holds the data for one achievement: tag, name, description and condition texts, flags, weight,
''' picture names and code strings. Setting ConditionRussian can also fill HeroInfo. The value is
''' split on "###": with one part the whole value becomes the condition; with two parts, "A###B"
''' stores "A" as the condition and "B" as HeroInfo; with three or more parts the setter changes
''' nothing, so the previous condition and HeroInfo stay as they were.
''' </summary>
Public Class Cls_WR_AchievementInfo
    Public Property TagValue As String = ""
    Public Property TagExtension As String = ""
    Public Property TagOriginal As String = ""

    Public Property Approach As Boolean = False
    Public Property RightPlace As Boolean = False
    Public Property WithRibbon As Boolean = False

    Public Property DescRussian As String = ""
    Public Property NameRussian As String = ""
    Public Property ConditionRussian As String
        Get
            Return _ConditionRussian
        End Get
        Set(value As String)
            Dim ValuesArray = Split(value, "###")
            Select Case ValuesArray.Count
                Case 1
                    _ConditionRussian = value
                Case 2
                    _ConditionRussian = ValuesArray(0)
                    HeroInfo = ValuesArray(1)
                Case Else
            End Select
        End Set
    End Property
    Private _ConditionRussian As String = ""
    Public Property HeroInfo As String = ""
    Public Property Mode As String = ""
    Public Property Name As String = ""
    Public Property Section As String = ""
    Public Property Type As String = ""
    Public Property Weight As Single = 0

    Public Property PictNorm As String = ""
    Public Property PictBig As String = ""

    Public Property CodeHard As String = ""
    Public Property CodePict As String = ""
    Public Property CodeText As String = ""
End Class
