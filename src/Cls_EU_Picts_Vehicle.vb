Partial Public Class Cls_EU_Picts_Vehicle
    'Указатель версий клиента
    Public указательВерсийКлиента() As String
    'Указатель кодов на матрицу указателей
    Public указательКодов() As String
    'Матрица указателей
    Public матрицаУказателей() As String

End Class
