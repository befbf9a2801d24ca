Imports System.IO

''' <summary>
''' Gives the program's pictures by their file names, from GlobalPref.PicturesPath.
''' </summary>
Public Class Cls_GetBitmap
    ''' <summary>
    ''' The picture of that name; загружено tells whether it was found. A missing picture gives a
    ''' blank 1×1 placeholder.
    ''' </summary>
    Public Function FromSource(name As String, ByRef загружено As Boolean) As Bitmap
        Dim файл As String = Path.Combine(GlobalPref.PicturesPath, name)
        загружено = File.Exists(файл)
        If Not загружено Then Return New Bitmap(1, 1)
        Using поток As New MemoryStream(File.ReadAllBytes(файл))
            Return New Bitmap(поток)
        End Using
    End Function

    ''' <summary>
    ''' The pictures of all the names that are found, keyed by name; the others are added to
    ''' notExists.
    ''' </summary>
    Public Function ByList(names As List(Of String), ByRef notExists As List(Of String)) As Dictionary(Of String, Bitmap)
        Dim картинки As New Dictionary(Of String, Bitmap)
        Dim загружено As Boolean
        For Each имя As String In names
            Dim картинка As Bitmap = FromSource(имя, загружено)
            If загружено Then
                картинки(имя) = картинка
            ElseIf Not notExists.Contains(имя) Then
                notExists.Add(имя)
            End If
        Next
        Return картинки
    End Function
End Class
