''' <summary>
''' Gives the files the program carries with it (the libraries it writes into LibsPath).
''' </summary>
Public Class Cls_GetMyFile
    Public Function FromSource(name As String, ByRef received As Boolean) As Byte()
        Throw New NotImplementedException()
    End Function
End Class
