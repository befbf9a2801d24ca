''' <summary>
''' Lookup table: client versions, codes, and one row of pointers per code, read together by
''' position.
''' </summary>
Public Class Cls_EU_Picts_Map_stats
    Public указательВерсийКлиента() As String = {}
    Public указательКодов() As String = {}
    Public матрицаУказателей() As String = {}
End Class
