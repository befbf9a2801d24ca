''' <summary>
''' Accumulates one player's battle results from tag dictionaries held in TagsByIndex, where each
''' inner dictionary maps a tag name to its value as text. РазобратьРезультаты walks every entry and
''' passes each result property, with its tag name, to a fill helper. Counters are summed across
''' entries, while deathReason and crits are overwritten, so the last entry holding them wins. Each
''' crits value read is split into bit flags by РасшифроватьКриты, which adds to КритыКоличество,
''' КритыРасшифровка and КритыСписок. TagsByIndex must be filled before the call, and calling it
''' again adds onto the totals already held, since nothing is reset.
''' </summary>
Public Class Cls_WR_Opponent

    ''' <summary>
    ''' The outer key selects an entry, and its dictionary maps tags such as "damageDealt" to text
    ''' that the fill helpers convert; a tag missing from an entry leaves that property untouched
    ''' for that entry.
    ''' </summary>
    Public Property TagsByIndex As New Dictionary(Of String, Dictionary(Of String, String))

    '#################################################################################
    '# Поля и процедуры для заполнения результатов партии данными об игроке
    '#################################################################################

    Public Sub РазобратьРезультаты()
        ' Entry order matters only for the replace helpers. Example: two entries with damageDealt
        ' "100" and "250" leave НанесеноУрона at 350, but two deathReason values leave only the
        ' one visited last.
        For Each Каждый_элемент In TagsByIndex.Keys
            ЗаполнитьСвойство_Integer(Каждый_элемент, ЗаблокированоУрона, "damageBlockedByArmor")
            ЗаполнитьСвойство_Integer(Каждый_элемент, Засвечено, "spotted")
            ЗаполнитьСвойство_Long_Replace(Каждый_элемент, Криты, "crits")
            ' This runs only for entries that hold "crits" while Криты is positive. Count, text
            ' and list are appended to and never cleared.
            If Криты > 0 AndAlso TagsByIndex(Каждый_элемент).ContainsKey("crits") Then
                РасшифроватьКриты()
            End If
            ЗаполнитьСвойство_Integer(Каждый_элемент, НанесеноУрона, "damageDealt")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПереданоУронаПоВдохновлению, "damageAssistedInspire")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПереданоУронаПоГусле, "damageAssistedTrack")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПереданоУронаПоДыму, "damageAssistedSmoke")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПереданоУронаПоЗасвету, "damageAssistedRadio")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПереданоУронаПоСтану, "damageAssistedStun")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПолученоРикошетов, "rickochetsReceived")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПолученоУрона, "damageReceived")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПопаданийБезУрона, "noDamageDirectHitsReceived")
            ЗаполнитьСвойство_Integer_Replace(Каждый_элемент, ПричинаУничтожения, "deathReason")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПробитийПоПротивникам, "piercingEnemyHits")
            ЗаполнитьСвойство_Integer(Каждый_элемент, Пробитий, "piercings")
            ЗаполнитьСвойство_Double(Каждый_элемент, ПродолжительностьСтанаПоПротивникам, "stunDuration")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПрямыхПопаданийВПротивника, "directEnemyHits")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ПрямыхПопаданий, "directHits")
            ЗаполнитьСвойство_Integer(Каждый_элемент, СлучаевНанесенияСтана, "stunNum")
            ЗаполнитьСвойство_Integer(Каждый_элемент, Уничтожений, "targetKills")
            ЗаполнитьСвойство_Integer(Каждый_элемент, УронПожаром, "fire")
            ЗаполнитьСвойство_Integer(Каждый_элемент, ФугасныйУрон, "explosionHits")
        Next
    End Sub

    Public Property ЗаблокированоУрона As Integer = 0
    Public Property Засвечено As Integer = 0
    ''' <summary>
    ''' Bit mask read from "crits"; it is replaced, not summed, so it reflects only the latest entry
    ''' that had the tag.
    ''' </summary>
    Public Property Криты As Long = 0

    ''' <summary>
    ''' Number of bits decoded across all calls to РасшифроватьКриты, not counting the 256 bit.
    ''' </summary>
    Public Property КритыКоличество As Integer = 0
    ''' <summary>
    ''' Names joined with ", " in decode order, highest bit first.
    ''' </summary>
    Public Property КритыРасшифровка As String = ""
    ''' <summary>
    ''' Gets the same names, but each decode appends its names lowest bit first.
    ''' </summary>
    Public Property КритыСписок As New List(Of String)
    ''' <summary>
    ''' Maps each bit from 536870912 down to 1 to a name; entries with an empty name are still
    ''' counted when decoded and add an empty item, while 256 is subtracted without being counted.
    ''' </summary>
    Private ReadOnly КритическиеПовреждения As New Dictionary(Of Long, String) From {{   536870912, ""},
        {268435456, "loaderDestroyed"},                     {134217728, "gunnerDestroyed"},
        {67108864, "radiomanDestroyed"},                    {33554432, "driverDestroyed"},                  {16777216, "commanderDestroyed"},
        {8388608, ""},                                      {4194304, ""},                                  {2097152, "wheelDestroyed"},
        {1048576, ""},                                      {524288, "surveyingDeviceDestroyed"},           {262144, "turretRotatorDestroyed"},
        {131072, "gunDestroyed"},                           {65536, "trackDestroyed"},                      {32768, "radioDestroyed"},
        {16384, "fuelTankDestroyed"},                       {8192, "ammoBayDestroyed"},                     {4096, "engineDestroyed"},
        {2048, ""},                                         {1024, ""},                                     {512, "wheelCritical"},
        {256, "оглушение"},                                               {128, "surveyingDeviceCritical"},               {64, "turretRotatorCritical"},
        {32, "gunCritical"},                                {16, "trackCritical"},                          {8, "radioCritical"},
        {4, "fuelTankCritical"},                            {2, "ammoBayCritical"},                         {1, "engineCritical"}}
    ''' <summary>
    ''' Russian text for every non-empty name in КритическиеПовреждения except the one at 256, so
    ''' any other string makes the indexer throw KeyNotFoundException.
    ''' </summary>
    Public ReadOnly КритическиеПоврежденияРу As New Dictionary(Of String, String) From {
        {"loaderDestroyed", "Заряжающий ранен"},
        {"gunnerDestroyed", "Наводчик ранен"},
        {"radiomanDestroyed", "Радист ранен"},
        {"driverDestroyed", "Мехвод ранен"},
        {"commanderDestroyed", "Командир ранен"},
        {"wheelDestroyed", "Колеса уничтожены"},
        {"surveyingDeviceDestroyed", "Приборы наблюдения уничтожены"},
        {"turretRotatorDestroyed", "Башня уничтожена"},
        {"gunDestroyed", "Орудие уничтожено"},
        {"trackDestroyed", "Гусеница уничтожена"},
        {"radioDestroyed", "Радиостанция уничтожена"},
        {"fuelTankDestroyed", "Баки уничтожены"},
        {"ammoBayDestroyed", "Боеукладка уничтожена"},
        {"engineDestroyed", "Двигатель уничтожен"},
        {"wheelCritical", "Колеса повреждены"},
        {"surveyingDeviceCritical", "Приборы наблюдения повреждены"},
        {"turretRotatorCritical", "Башня повреждена"},
        {"gunCritical", "Орудие повреждено"},
        {"trackCritical", "Гусеница повреждена"},
        {"radioCritical", "Радиостанция повреждена"},
        {"fuelTankCritical", "Баки повреждены"},
        {"ammoBayCritical", "Боеукладка повреждена"},
        {"engineCritical", "Двигатель поврежден"}
    }

    Public Property НанесеноУрона As Integer = 0
    Public Property ПереданоУронаПоВдохновлению As Integer = 0
    Public Property ПереданоУронаПоГусле As Integer = 0
    Public Property ПереданоУронаПоДыму As Integer = 0
    Public Property ПереданоУронаПоЗасвету As Integer = 0
    Public Property ПереданоУронаПоСтану As Integer = 0
    Public Property ПолученоРикошетов As Integer = 0
    Public Property ПолученоУрона As Integer = 0
    Public Property ПопаданийБезУрона As Integer = 0
    ''' <summary>
    ''' Replaced rather than summed, so it holds the deathReason of the last entry that has one.
    ''' </summary>
    Public Property ПричинаУничтожения As Integer = 0
    Public Property ПробитийПоПротивникам As Integer = 0
    Public Property Пробитий As Integer = 0
    ''' <summary>
    ''' Summed from stunDuration text, which may use a decimal comma.
    ''' </summary>
    Public Property ПродолжительностьСтанаПоПротивникам As Double = 0
    Public Property ПрямыхПопаданийВПротивника As Integer = 0
    Public Property ПрямыхПопаданий As Integer = 0
    Public Property СлучаевНанесенияСтана As Integer = 0
    Public Property Уничтожений As Integer = 0
    Public Property УронПожаром As Integer = 0
    Public Property ФугасныйУрон As Integer = 0

    ''' <summary>
    ''' свойство is a ByRef Object, so VB boxes the passed property, runs a late-bound addition and
    ''' writes the result back into the property after the call; this needs Option Strict off.
    ''' Convert.ToInt32 parses with the current culture and throws on text that is not a whole
    ''' number.
    ''' </summary>
    Private Sub ЗаполнитьСвойство_Integer(ByVal index As String, ByRef свойство As Object, заголовок As String)
        If TagsByIndex(index).ContainsKey(заголовок) Then
            свойство += Convert.ToInt32(TagsByIndex(index)(заголовок))
        End If
    End Sub
    ''' <summary>
    ''' Assigns instead of adding, so among entries the last one holding the tag decides the value.
    ''' </summary>
    Private Sub ЗаполнитьСвойство_Integer_Replace(ByVal index As String, ByRef свойство As Object, заголовок As String)
        If TagsByIndex(index).ContainsKey(заголовок) Then
            свойство = Convert.ToInt32(TagsByIndex(index)(заголовок))
        End If
    End Sub
    ''' <summary>
    ''' Parses as Int64 to match the Long type of Криты.
    ''' </summary>
    Private Sub ЗаполнитьСвойство_Long_Replace(ByVal index As String, ByRef свойство As Object, заголовок As String)
        If TagsByIndex(index).ContainsKey(заголовок) Then
            свойство = Convert.ToInt64(TagsByIndex(index)(заголовок))
        End If
    End Sub
    ''' <summary>
    ''' Turning a comma into a dot before an invariant-culture parse makes "1,5" and "1.5" both add
    ''' 1.5, whatever the machine's culture.
    ''' </summary>
    Private Sub ЗаполнитьСвойство_Double(ByVal index As String, ByRef свойство As Object, заголовок As String)
        If TagsByIndex(index).ContainsKey(заголовок) Then
            свойство += Convert.ToDouble(Replace(TagsByIndex(index)(заголовок), ",", "."), Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    ''' <summary>
    ''' Runs from РазобратьРезультаты after each entry that supplied crits, decoding the current
    ''' value of Криты.
    ''' </summary>
    Private Sub РасшифроватьКриты()
        Dim значение_крита As Long = Криты
        Dim текущий_список_критов As New List(Of String)
        ' For any value below 536870912 * 2, one pass over the table already brings the remainder
        ' to zero; the loop repeats the pass only while something is left.
        While значение_крита > 0
            ' Greedy subtraction over the keys, visited from largest to smallest as listed,
            ' removes exactly the set bits. Example: 4097 first matches 4096 (engineDestroyed),
            ' leaving 1, which then matches 1 (engineCritical).
            For Each Каждый_элемент_крита In КритическиеПовреждения.Keys
                If Каждый_элемент_крита <= значение_крита Then
                    ' The 256 bit is still subtracted below but is neither counted nor named, so
                    ' 257 yields only engineCritical and a count of one.
                    If Каждый_элемент_крита <> 256 Then
                        КритыКоличество += 1
                        ' A separator is added only when text already exists, including text from
                        ' earlier decodes.
                        If КритыРасшифровка.Count() > 0 Then
                            КритыРасшифровка += ", "
                        End If
                        If КритическиеПовреждения.ContainsKey(Каждый_элемент_крита) Then
                            КритыРасшифровка += КритическиеПовреждения(Каждый_элемент_крита)
                            текущий_список_критов.Add(КритическиеПовреждения(Каждый_элемент_крита))
                        Else
                            КритыРасшифровка += CStr(Каждый_элемент_крита)
                        End If
                    End If
                    значение_крита -= Каждый_элемент_крита

                End If
            Next
        End While
        If текущий_список_критов.Count > 0 Then
            ' Appends this decode's names in reverse. For 4097 this adds engineCritical then
            ' engineDestroyed, while the text reads "engineDestroyed, engineCritical".
            For вставляемый_крит = 0 To текущий_список_критов.Count - 1
                КритыСписок.Add(текущий_список_критов(текущий_список_критов.Count - 1 - вставляемый_крит))
            Next

        End If
    End Sub

End Class
