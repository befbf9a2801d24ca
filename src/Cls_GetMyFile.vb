Imports System.IO

''' <summary>
''' Gives the files the program carries with it as its own resources (such as a library that
''' belongs in LibsPath), found by the end of the resource's name.
''' </summary>
Public Class Cls_GetMyFile
    Public Function FromSource(name As String, ByRef received As Boolean) As Byte()
        Dim сборка = GetType(Cls_GetMyFile).Assembly
        Dim ресурс As String = сборка.GetManifestResourceNames().FirstOrDefault(Function(x) x.EndsWith(name, StringComparison.OrdinalIgnoreCase))
        received = ресурс IsNot Nothing
        If Not received Then Return {}
        Using поток As Stream = сборка.GetManifestResourceStream(ресурс), копия As New MemoryStream
            поток.CopyTo(копия)
            Return копия.ToArray()
        End Using
    End Function
End Class
