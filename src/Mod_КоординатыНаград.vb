''' <summary>
''' Maps integer coordinates 0 to 1008 to award strings, written range by range and read one
''' coordinate at a time.
''' </summary>
Module Mod_КоординатыНаград

    Public Property координатыСлева As New ArrayList
    Public Property координатыСправа As New ArrayList
    Dim координатыНаград(1008) As String
    Public Sub ОчиститьКоординатыНаград()
        координатыНаград = New String(1008) {}
    End Sub

    ''' <summary>
    ''' Both ends are inclusive: 3 and 5 fill slots 3, 4 and 5; reversed ends fill nothing.
    ''' </summary>
    Sub ЗаписатьКоординатыНаграды(левыйКрай As Integer, правыйКрай As Integer, награда As String)
        For i As Integer = левыйКрай To правыйКрай Step 1
            координатыНаград(i) = награда
        Next
    End Sub

    Function УзнатьНаградуПоКоординате(координата As Integer) As String
        ' Negative coordinates yield an empty string instead of indexing.
        If координата > -1 Then Return координатыНаград(координата) Else Return ""
    End Function

End Module
