''' <summary>
''' Totals over the rows of the collection view that the ∑ window shows. The *_Summ counters are
''' added up row by row, RowsCounter is the number of rows, and the averages and percents are
''' worked out from them when read. An empty view gives RowsCounter 0, and then every average and
''' percent is 0.
''' </summary>
Public Class SummaryResults

    Public Property AssistForMarks_Summ As Integer = 0
    Public Property AssistRadio_Summ As Integer = 0
    Public Property AssistStun_Summ As Integer = 0
    Public Property AssistTracks_Summ As Integer = 0
    Public Property CleanMoney_Summ As Integer = 0
    Public Property CleanXp_Summ As Integer = 0
    Public Property Crystal_Summ As Integer = 0
    Public Property DamageBlock_Summ As Integer = 0
    Public Property Damage_Summ As Integer = 0
    Public Property Frags_Summ As Integer = 0
    Public Property FullXp_Summ As Integer = 0
    Public Property Gold_Summ As Integer = 0
    Public Property Spotted_Summ As Integer = 0
    Public Property VehicleLevel_Summ As Integer = 0
    Public Property BattleLenSec_Summ As Integer = 0
    Public Property IsAlive_Summ As Integer = 0
    Public Property Victories_Summ As Integer = 0

    Public Property RowsCounter As Integer = 0

    Public ReadOnly Property AssistForMarks_Average As Double
        Get
            Return Average(AssistForMarks_Summ)
        End Get
    End Property

    Public ReadOnly Property AssistRadio_Average As Double
        Get
            Return Average(AssistRadio_Summ)
        End Get
    End Property

    Public ReadOnly Property AssistStun_Average As Double
        Get
            Return Average(AssistStun_Summ)
        End Get
    End Property

    Public ReadOnly Property AssistTracks_Average As Double
        Get
            Return Average(AssistTracks_Summ)
        End Get
    End Property

    Public ReadOnly Property CleanMoney_Average As Double
        Get
            Return Average(CleanMoney_Summ)
        End Get
    End Property

    Public ReadOnly Property CleanXp_Average As Double
        Get
            Return Average(CleanXp_Summ)
        End Get
    End Property

    Public ReadOnly Property Crystal_Average As Double
        Get
            Return Average(Crystal_Summ)
        End Get
    End Property

    Public ReadOnly Property DamageBlock_Average As Double
        Get
            Return Average(DamageBlock_Summ)
        End Get
    End Property

    Public ReadOnly Property Damage_Average As Double
        Get
            Return Average(Damage_Summ)
        End Get
    End Property

    Public ReadOnly Property Frags_Average As Double
        Get
            Return Average(Frags_Summ)
        End Get
    End Property

    Public ReadOnly Property FullXp_Average As Double
        Get
            Return Average(FullXp_Summ)
        End Get
    End Property

    Public ReadOnly Property Gold_Average As Double
        Get
            Return Average(Gold_Summ)
        End Get
    End Property

    Public ReadOnly Property Spotted_Average As Double
        Get
            Return Average(Spotted_Summ)
        End Get
    End Property

    Public ReadOnly Property VehicleLevel_Average As Double
        Get
            Return Average(VehicleLevel_Summ)
        End Get
    End Property

    ''' <summary>
    ''' Share of rows that were won, in percent (0 to 100).
    ''' </summary>
    Public ReadOnly Property Victories_Percent As Double
        Get
            Return Average(Victories_Summ) * 100
        End Get
    End Property

    ''' <summary>
    ''' Share of rows in which the author survived, in percent (0 to 100).
    ''' </summary>
    Public ReadOnly Property IsAlive_Percent As Double
        Get
            Return Average(IsAlive_Summ) * 100
        End Get
    End Property

    Private Function Average(ByVal Summ As Integer) As Double
        If RowsCounter = 0 Then Return 0
        Return Summ / RowsCounter
    End Function

End Class
