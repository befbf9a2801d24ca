Partial Public Class Cls_Texts_Achievment_keys
    '1 1------------------------------------------------переменные
    '1.1 X----------->Publik переменные 
    'модуль "6 Ссылки на ресурсы"
    Public указательВерсийКлиента() As String
    ''' <summary>
    ''' Declared without bounds, these arrays stay Nothing until assigned, so indexing earlier
    ''' throws.
    ''' </summary>
    Public указательКодов() As String                               'указание на коды клиента в соотвествующей версии,
    Public матрицаУказателей() As String                            'матрица указателей
End Class
