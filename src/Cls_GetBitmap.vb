''' <summary>
''' Gives the program's pictures by their file names.
''' </summary>
Public Class Cls_GetBitmap
    ''' <summary>
    ''' The picture of that name; notFound tells whether it was missing.
    ''' </summary>
    Public Function FromSource(name As String, ByRef notFound As Boolean) As Bitmap
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' The pictures of all the names, keyed by name; the names not found are added to notExists.
    ''' </summary>
    Public Function ByList(names As List(Of String), ByRef notExists As List(Of String)) As Dictionary(Of String, Bitmap)
        Throw New NotImplementedException()
    End Function
End Class
