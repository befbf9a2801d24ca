' Holds three public string arrays, each Nothing until code assigns one.
Partial Public Class Cls_EU_Picts_Vehicle_contour

    Public указательВерсийКлиента As String()
    Public указательКодов As String()
    Public матрицаУказателей As String()


End Class
