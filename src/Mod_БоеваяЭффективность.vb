''' <summary>
''' Keeps one shared string table by row and column; clear it before any write or read.
''' </summary>
Module Mod_БоеваяЭффективность
    Dim боеваяЭффективность(,) As String

    ''' <summary>
    ''' Rows run 0 to 100 and columns 0 to 7, all reset to Nothing.
    ''' </summary>
    Public Sub ОчиститьБоевуюЭффективность()
        боеваяЭффективность = New String(100, 7) {}
    End Sub

    Public Sub ЗаписатьБоевуюЭффективность(строка As Integer, столбец As Integer, значение As String)
        боеваяЭффективность(строка, столбец) = значение
    End Sub


    Public Function УзнатьБоевуюЭффективность(строка As Integer, столбец As Integer) As String
        Return боеваяЭффективность(строка, столбец)
    End Function

End Module
