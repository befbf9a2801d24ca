''' <summary>
''' Queues players' battle results for a statistics download and hands them, one per timer tick, to
''' Cls_WR_StatisticsCalculator. Results wait in КешРезультатовИгроков. On each tick, unless
''' downloads are paused or ОдновременноСкачиваетсяСтата has reached five, one cached entry is moved
''' into Аккаунты as a new СтатистикаАккаунта, and its download is started by key. Nothing leaves
''' the cache until ЗапуститьТаймерСтатистики has started the timer. The two Запустить_ wrappers
''' pass author-and-platoon or whole-battle requests to a fresh calculator.
''' </summary>
Module Mod_StatisticGetter2021

    Class РезультатыИгрока
        Public Property Аккаунт As New Dictionary(Of String, String)
        Public Property Регион As String = ""

        Public Property МигрантНаЕвро As Boolean = False
        Public Property Статистика As New Dictionary(Of String, String)
    End Class

    ''' <summary>
    ''' Built by the tick around a dequeued РезультатыИгрока; ParseDate is stamped when the object
    ''' is constructed.
    ''' </summary>
    Class СтатистикаАккаунта
        Public Property BattleCount As Integer = 0
        Public Property Created_at As Date = Nothing
        Public Property EFF As Integer = 0
        Public Property LastBattleDate As Date = Nothing
        Public Property NickName As String = ""
        Public Property ParseDate As Date = Now
        Public Property Region As String = ""
        Public Property WGR As Integer = 0
        Public Property WGID As String = ""
        Public Property Win As Integer = 0
        Public Property WinPercent As Single = 0
        Public Property WN8 As Integer = 0
        Public Property Готова As Boolean = False
        Public Property АккаунтСуществует As Boolean = False

        Public Property Результаты As РезультатыИгрока
    End Class

#Region "КешРезультатовИгроков"
    Public Property КешРезультатовИгроков As New Dictionary(Of String, РезультатыИгрока)
    Public Property Аккаунты As New Dictionary(Of String, СтатистикаАккаунта)

    Public Sub Запустить_ПолучениеРезультатовИгрокаДляАвтораИСовзводных()
        Dim WR_StatisticsCalculator As New Cls_WR_StatisticsCalculator()
        WR_StatisticsCalculator.Запустить_ПолучениеРезультатовИгрокаДляАвтораИСовзводных()
    End Sub

    Public Sub Запустить_ПолучениеРезультатовИгрокаДляВсехУчастниковКатки()
        Dim WR_StatisticsCalculator As New Cls_WR_StatisticsCalculator()
        WR_StatisticsCalculator.Запустить_ПолучениеРезультатовИгрокаДляВсехУчастниковКатки()
    End Sub

#End Region


    Public Property ПриостановитьСкачиваниеСтатистики As Boolean = False
    ''' <summary>
    ''' The tick starts nothing while this is 5 or more; this module only reads it.
    ''' </summary>
    Public ОдновременноСкачиваетсяСтата As Integer = 0
    Dim ТаймерСтатистики As New Timer
    ''' <summary>
    ''' Keeps AddHandler from attaching the handler twice, which would start two downloads per tick.
    ''' </summary>
    Dim ТаймерСтатистикиПодключён As Boolean = False
    ''' <summary>
    ''' Called by the battle-result window each time it opens: the handler is joined once, and the
    ''' timer is started anew on the calling UI thread, whose message loop runs its ticks.
    ''' </summary>
    Public Sub ЗапуститьТаймерСтатистики()
        If Not ТаймерСтатистикиПодключён Then
            AddHandler ТаймерСтатистики.Tick, AddressOf ТаймерСтатистики_Tick
            ТаймерСтатистикиПодключён = True
        End If
        ТаймерСтатистики.Interval = 30
        ТаймерСтатистики.Stop()
        ТаймерСтатистики.Start()
    End Sub

    Private Sub ТаймерСтатистики_Tick()
        If ПриостановитьСкачиваниеСтатистики = False AndAlso ОдновременноСкачиваетсяСтата < 5 Then
            If КешРезультатовИгроков.Count > 0 Then
                СкачатьСтатистикуОдногоАккаунта()
            End If
        End If
    End Sub

    Private Sub СкачатьСтатистикуОдногоАккаунта()
        ' Takes whichever key the dictionary enumerates last; the tick has already checked that
        ' the count is above zero.
        Dim key = КешРезультатовИгроков.Keys(КешРезультатовИгроков.Count - 1)

        Dim StatAccount As New СтатистикаАккаунта
        StatAccount.Результаты = КешРезультатовИгроков(key)
        ' If the key already exists, the older entry is kept, this new one is dropped, and the
        ' download below still runs.
        If Аккаунты.ContainsKey(key) = False Then
            Аккаунты.Add(key, StatAccount)
        End If
        КешРезультатовИгроков.Remove(key)

        Dim WR_StatisticsCalculator As New Cls_WR_StatisticsCalculator()
        WR_StatisticsCalculator.Запустить_ПолучениеИВычислениеСтатистики(key)

    End Sub

End Module
