''' <summary>
''' Russian word for hours or minutes that agrees with a number, for texts like "2 часа 5 минут".
''' The number comes as text and may carry spaces or group separators (" 1 234"): only its digits
''' are read, and text without digits counts as 0.
''' </summary>
Public Structure GetTimesName

    ''' <summary>
    ''' " час ", " часа " or " часов ". The spaces on both sides let the caller put the minutes
    ''' straight after it.
    ''' </summary>
    Public Shared Function ForHours(ByVal Number As String) As String
        Return " " & Form(Number, "час", "часа", "часов") & " "
    End Function

    ''' <summary>
    ''' " минута", " минуты" or " минут".
    ''' </summary>
    Public Shared Function ForMinutes(ByVal Number As String) As String
        Return " " & Form(Number, "минута", "минуты", "минут")
    End Function

    ''' <summary>
    ''' One: 1, 21, 101… Few: 2-4, 22-24… Many: 0, 5-20, 25-30, 111-114…
    ''' </summary>
    Private Shared Function Form(ByVal Number As String, ByVal One As String, ByVal Few As String, ByVal Many As String) As String
        Dim Digits As String = ""
        For Each c As Char In Number
            If Char.IsDigit(c) Then Digits &= c
        Next
        If Digits.Length > 2 Then Digits = Digits.Substring(Digits.Length - 2)
        Dim LastTwo As Integer = If(Digits = "", 0, CInt(Digits))

        If LastTwo >= 11 AndAlso LastTwo <= 14 Then Return Many
        Select Case LastTwo Mod 10
            Case 1
                Return One
            Case 2 To 4
                Return Few
            Case Else
                Return Many
        End Select
    End Function

End Structure
