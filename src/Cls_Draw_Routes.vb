''' <summary>
''' Draws the players' routes from the binary part's coordinates as layers over the minimap.
''' </summary>
Public Class Cls_Draw_Routes
    Public Function ПолучитьМаршрутыДляГлавнойФормы() As Bitmap
        Throw New NotImplementedException()
    End Function

    Public Function ПолучитьМаршрутыДляХроники() As Bitmap
        Throw New NotImplementedException()
    End Function
End Class
