''' <summary>
''' Draws the pictures of the battle result: the minimap and the credits and experience table.
''' </summary>
Public Class Cls_РисованиеИнтерфейса
    Public Function ПолучитьМиникарту() As Bitmap
        Throw New NotImplementedException()
    End Function

    Public Function ЭкономикуОпыт() As Bitmap
        Throw New NotImplementedException()
    End Function
End Class
