''' <summary>
''' What the battle gave: team results, the ribbon awards and the author's credits and experience.
''' </summary>
Public Class Cls_WR_RollResult
    Public Property Duration As Double
    Public Property Продолжительность As String = ""
    ''' <summary>
    ''' The dictionary starts empty. Looking up a key that was never added throws, so readers should
    ''' test with ContainsKey or TryGetValue first.
    ''' </summary>
    Public Property TeamsResult As New Dictionary(Of String, TeamResult)
    Public Property УКомандЕстьИмена As Boolean
    Public Property УИвентаЕстьИмя As Boolean
    Public Property ИмяИвента As String = ""
    Public Property ХешКодовУничтожения As String = ""
    Public Property ПодробнаяТаблицаРезультатов_новыйUI As String = ""

    Public Property АчивкиНаЛенте As New Dictionary(Of String, Cls_WR_AchievementInfo)
    Public Property АчивкиСлева As New List(Of String)
    Public Property АчивкиСправа As New List(Of String)
    Public Property МедалейСЛентой As Integer

    Public Property ПремиумАккаунтВключен As Boolean
    Public Property ПолученоБон As Integer
    Public Property ПолученоЗолота As Integer

    ''' <summary>
    ''' Each currency has two separate objects, one worked out without premium and one with it. The
    ''' table in Cls_РисованиеИнтерфейса shows both and brightens the one that matches
    ''' ПремиумАккаунтВключен.
    ''' </summary>
    Public Property Серебро_БезПремиума As New СереброЗаБой
    Public Property Серебро_ПодПремиумом As New СереброЗаБой
    Public Property Серебро_ДобавлениеВХранилищеВключено As Boolean
    Public Property Серебро_ДобавленоВХранилищеФакт As Integer
    ''' <summary>
    ''' Repair and the two replenishment costs are held once for the battle, not once per column, so
    ''' the table repeats the same value under both columns.
    ''' </summary>
    Public Property Серебро_ПополнениеБоекомплекта As Integer
    Public Property Серебро_ПополнениеСнаряжения As Integer
    Public Property Серебро_Ремонт As Integer
    Public Property Серебро_Штраф As Integer
    Public Property СереброНаЛенту As Integer
    Public Property СереброЧистыми As Integer

    Public Property Опыт_БезПремиума As New ОпытЗаБой
    Public Property Опыт_ПодПремиумом As New ОпытЗаБой
    ''' <summary>
    ''' For free experience, the table only shows НачисленоЗаБой plus БонусЗаБоевыеЗадачиИСобытия of
    ''' these two objects.
    ''' </summary>
    Public Property ОпытСвободный_БезПремиума As New ОпытЗаБой
    Public Property ОпытСвободный_ПодПремиумом As New ОпытЗаБой
    Public Property ОпытНаЛенту As Integer
    Public Property ОпытЧистый As Integer

    Public Class СереброЗаБой
        Public Property НачисленоЗаБой As Integer
        Public Property БонусЗаБоевыеЗадачиИСобытия As Integer
        Public Property БонусЗаИгруВоВзводе As Integer
        ''' <summary>Stored as a negative number.</summary>
        Public Property ШтрафЗаУронСоюзникам As Integer
        Public Property КомпенсацияЗаУронОтСоюзников As Integer
        ''' <summary>Ammunition, equipment and repair, as a positive number.</summary>
        Public Property ВсеЗатраты As Integer

        ''' <summary>
        ''' Net credits: what was earned, with the bonuses, the penalty and the compensation, less
        ''' all costs.
        ''' </summary>
        Public Function Итого() As Integer
            ' The penalty is added, not subtracted, because it is stored as a negative number. For
            ' example, 20000 earned, 1000 bonus, 0 platoon, -500 penalty, 200 compensation and
            ' 8000 costs give 20000+1000+0-500+200-8000 = 12700. Storing the penalty as a positive
            ' number would raise the total instead.
            Return НачисленоЗаБой + БонусЗаБоевыеЗадачиИСобытия + БонусЗаИгруВоВзводе + ШтрафЗаУронСоюзникам + КомпенсацияЗаУронОтСоюзников - ВсеЗатраты
        End Function
    End Class

    ''' <summary>
    ''' Unlike СереброЗаБой, this has no total. The table prints НаградаЗаПервуюПобедуВДень after an
    ''' "x", as a multiplier.
    ''' </summary>
    Public Class ОпытЗаБой
        Public Property НачисленоЗаБой As Integer
        Public Property ЗаИгруВзводом As Integer
        Public Property ШтрафЗаУронСоюзникам As Integer
        Public Property БонусЗаБоевыеЗадачиИСобытия As Integer
        Public Property НадбавкаЗаУровеньПремиумМашины As Integer
        Public Property НаградаЗаПервуюПобедуВДень As Integer
    End Class
End Class
