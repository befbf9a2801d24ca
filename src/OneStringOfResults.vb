''' <summary>
''' One line of the ∑ table: the name of the figure, its average and its total. The texts start
''' empty, and a line whose Name is empty is drawn as a dashed separator.
''' </summary>
Public Class OneStringOfResults

    Public Property Name As String = ""
    Public Property Aver As String = ""
    Public Property Summ As String = ""

    ''' <summary>
    ''' True when the line carries an average text.
    ''' </summary>
    Public ReadOnly Property HasAver As Boolean
        Get
            Return Aver <> ""
        End Get
    End Property

    ''' <summary>
    ''' True when the line carries a total text; the WN8, EFF and vehicle level lines have none.
    ''' </summary>
    Public ReadOnly Property HasSumm As Boolean
        Get
            Return Summ <> ""
        End Get
    End Property

End Class
