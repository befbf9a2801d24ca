''' <summary>
''' The fonts of the interface, made from the program's font resources.
''' </summary>
Public Class cls_Шрифты
    Public Function Использовать_Cuprum_Bold(size As Single) As Font
        Throw New NotImplementedException()
    End Function

    Public Function Использовать_Cuprum_Regular(size As Single) As Font
        Throw New NotImplementedException()
    End Function

    Public Function Использовать_Univers_Bold(size As Single) As Font
        Throw New NotImplementedException()
    End Function
End Class
