''' <summary>
''' The kind of battle: its type and mode, levels, balance and what took part in it.
''' </summary>
Public Class Cls_WR_RollPreferences
    Public Property BattleType As Integer
    ''' <summary>
    ''' String properties start as "" rather than Nothing, so readers can compare them with ""
    ''' without a null check.
    ''' </summary>
    Public Property GameplayID As String = ""
    Public Property РежимИгры As String = ""
    Public Property Событие As String = ""
    Public Property ВидБоя As String = ""
    Public Property ВидБояОписание As String = ""
    ''' <summary>
    ''' Boolean properties default to False, so a flag that is never set reads as absent.
    ''' </summary>
    Public Property ИдётВСтатистикуСлучайныхБоёв As Boolean
    Public Property Уровеньбоя As Integer
    Public Property LowLevel As Integer
    Public Property TopLevel As Integer
    Public Property Балансбоя As String = ""
    Public Property КУровнюМашины As String = ""
    Public Property КтоПротивКого As String = ""
    Public Property ВБоюЕстьАнонимы As Boolean
    Public Property ВБоюЕстьБоты As Boolean
    Public Property ВБоюЕстьСменаМашин As Boolean
    ''' <summary>
    ''' There is one flag per vehicle class. The flags are independent, so any mix of them can be
    ''' set, including none.
    ''' </summary>
    Public Property ТехникаВБою_ЛТ As Boolean
    Public Property ТехникаВБою_СТ As Boolean
    Public Property ТехникаВБою_ТТ As Boolean
    Public Property ТехникаВБою_ПТ As Boolean
    Public Property ТехникаВБою_САУ As Boolean
End Class
