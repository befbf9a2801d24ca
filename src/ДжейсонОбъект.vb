''' <summary>
''' A JSON object as the parser gives it: scalars as text (null as "null"), nested objects, arrays
''' of scalars and arrays of objects, each array keyed by its element index.
''' </summary>
Public Class ДжейсонОбъект
    Public Property Кортежи As New Dictionary(Of String, String)
    Public Property Словари As New Dictionary(Of String, ДжейсонОбъект)
    Public Property ПеречисленияПростые As New Dictionary(Of String, Dictionary(Of Integer, String))
    Public Property ПеречисленияОбъектов As New Dictionary(Of String, Dictionary(Of Integer, ДжейсонОбъект))
End Class
