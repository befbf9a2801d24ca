Partial Public Class Cls_EU_Picts_Vehicle

    ''' <summary>
    ''' The table holds no rows here, so every lookup in it falls back as its callers do when a code
    ''' or version is absent.
    ''' </summary>
    Public Sub New()
        указательВерсийКлиента = {}
        указательКодов = {}
        матрицаУказателей = {}
    End Sub

End Class
