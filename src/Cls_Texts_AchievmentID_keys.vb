' Holds three public string arrays, each Nothing until assigned, without logic.
Partial Public Class Cls_Texts_AchievmentID_keys
    Public указательВерсийКлиента As String()
    Public указательКодов As String()
    Public матрицаУказателей As String()
End Class
