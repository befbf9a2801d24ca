' Holds three public string arrays, each Nothing until assigned or sized.
Partial Public Class Cls_EU_Picts_Vehicle_big
    Public указательВерсийКлиента() As String
    Public указательКодов() As String
    Public матрицаУказателей() As String

End Class
