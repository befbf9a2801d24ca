' Holds three public String arrays, each Nothing until some code assigns it.
Partial Public Class Cls_EU_Texts_Vehicle_keys

    Public указательВерсийКлиента() As String
    Public указательКодов() As String
    Public матрицаУказателей() As String
End Class
