' Holds the per-instance state of the replay manager form and releases its designer components on
' disposal. Column-name lists and a width table classify grid columns for formatting.
' Dictionaries, flags and string fields carry filter, tree-node and tab state between event
' handlers. Paths, colours, brushes and a font are computed once, when the instance is built. VB
' runs field initializers in declaration order before the constructor body, so each initializer
' can use the fields declared above it.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.IO


Partial Public Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form


    'В этом классе будет только код:
    '        часть2. инициализация переменных модуля и класса.

    Private Property VirTable As New DataTable("VirTable")
    ''' <summary>
    ''' Both tables start with only a name and no columns, so columns must be added before any row
    ''' can be stored.
    ''' </summary>
    Private Property VirTableForSortCheck As New DataTable("VirTableForSortCheck")

    ''' <summary>
    ''' These lists are not exclusive. A column such as ResultAssistForMarks is here and also in the
    ''' random-battle list below.
	''' List.Contains compares these strings ordinally and case-sensitively, so an entry matches
	''' only the exact same text.
    ''' </summary>
    Private _ЧисловыеСтолбцы As List(Of String) = New List(Of String) From {
        ColumnNames.ResultFrags,
        ColumnNames.ResultDamage,
        ColumnNames.ResultAssistTracks,
        ColumnNames.ResultAssistRadio,
        ColumnNames.ResultAssistStun,
        ColumnNames.ResultAssistForMarks,
        ColumnNames.ResultAchievmentsCount,
        ColumnNames.ResultDamageBlock,
        ColumnNames.ResultSpotted,
        ColumnNames.ResultFullXp,
        ColumnNames.ResultCleanXp,
        ColumnNames.ResultCleanMoney,
        ColumnNames.ResultCrystal,
        ColumnNames.ResultGold,
        ColumnNames.ResultCapturePoints,
        ColumnNames.ResultDroppedCapturePoints,
        ColumnNames.ResultWN8,
        ColumnNames.ResultEfficiency
        }

    ''' <summary>
    ''' Besides ResultMarksOnGun, ResultMarksOfMastery and ResultAchievmentsWithYellowRibbon, which
    ''' also sit in other lists, every entry here appears only in this list and the width table.
    ''' </summary>
    Private _ЦентрированныеСтолбцы As List(Of String) = New List(Of String) From {
        ColumnNames.AuthorClan,
        ColumnNames.AuthorCluster,
        ColumnNames.AuthorInSquad,
        ColumnNames.ResultAchievmentsWithYellowRibbon,
        ColumnNames.ResultMarksOfMastery,
        ColumnNames.ResultMarksOnGun,
        ColumnNames.Roll_AllyClan,
        ColumnNames.Roll_BattleLen,
         ColumnNames.Roll_BattleResult,
          ColumnNames.Roll_Cluster,
           ColumnNames.Roll_Date,
        ColumnNames.Roll_Ended,
        ColumnNames.Roll_EnemyClan,
        ColumnNames.Roll_Level,
        ColumnNames.Roll_Month,
        ColumnNames.Roll_Server,
        ColumnNames.Roll_VehicleLevel,
        ColumnNames.Roll_VehicleType,
        ColumnNames.Roll_VersionOnlyBuild,
        ColumnNames.Roll_VersionTwoDots,
        ColumnNames.Roll_VersionWithoutBuild,
        ColumnNames.Roll_Year,
        ColumnNames.RollTypeCompDescr,
        ColumnNames.ResultItsWin
        }

    ''' <summary>
    ''' Each of these three names also appears in the numeric or the centred list, so whatever
    ''' checks this list must run in addition to those.
    ''' </summary>
    Private _СтолбцыТолькоДляСлучайныхБоёв As List(Of String) = New List(Of String) From {
        ColumnNames.ResultMarksOnGun,
        ColumnNames.ResultAssistForMarks,
        ColumnNames.ResultMarksOfMastery}

    ''' <summary>
    ''' ResultAchievmentsWithYellowRibbon is also centred and ResultAchievmentsCount is also
    ''' numeric.
    ''' </summary>
    Private Property СтолбцыТолькоДляРежимовСНаградами As New List(Of String) From {ColumnNames.ResultAchievmentsWithYellowRibbon, ColumnNames.ResultAchievmentsCount}

    ''' <summary>
    ''' Starts True, so code reading it treats the collection as not yet loaded until it is set to
    ''' False.
    ''' </summary>
    Private Property КоллекцияЕщёНеЗагружена As Boolean = True

    ''' <summary>
    ''' Dictionary.Add throws on a repeated key, while assigning through the indexer overwrites the
    ''' old value.
    ''' </summary>
    Private _FilterList As New Dictionary(Of String, String)
    Private _FavouritesFilterList As New Dictionary(Of String, String)

    Private Property FavouriteFolder As String = "" 'иначе с этой папки я добавлять не приму. 

    ''' <summary>
    ''' The collection initializer calls Add for each pair, so a repeated column name would throw
    ''' when the form is constructed. ResultWN8, ResultEfficiency and the two capture-point columns
    ''' have no entry, so a lookup for them must use TryGetValue or ContainsKey.
    ''' </summary>
    Private _FixedWidthForColumns As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer) From {
        {ColumnNames.AuthorClan, 55},
         {ColumnNames.AuthorCluster, 55},
        {ColumnNames.AuthorInSquad, 45},
         {ColumnNames.ResultAchievmentsCount, 50},
        {ColumnNames.ResultAchievmentsWithYellowRibbon, 75},
         {ColumnNames.ResultAssistForMarks, 55},
        {ColumnNames.ResultAssistRadio, 50},
        {ColumnNames.ResultAssistStun, 45},
        {ColumnNames.ResultAssistTracks, 45},
         {ColumnNames.ResultCleanMoney, 50},
        {ColumnNames.ResultCleanXp, 50},
        {ColumnNames.ResultCrystal, 45},
        {ColumnNames.ResultDamage, 45},
         {ColumnNames.ResultDamageBlock, 50},
        {ColumnNames.ResultFrags, 45},
         {ColumnNames.ResultFullXp, 45},
        {ColumnNames.ResultGold, 45},
         {ColumnNames.ResultMarksOfMastery, 70},
        {ColumnNames.ResultMarksOnGun, 60},
        {ColumnNames.ResultSpotted, 55},
         {ColumnNames.Roll_AllyClan, 55},
        {ColumnNames.Roll_BattleLen, 45},
        {ColumnNames.Roll_BattleScore, 45},
        {ColumnNames.Roll_Cluster, 55},
        {ColumnNames.Roll_Date, 65},
        {ColumnNames.Roll_Ended, 55},
        {ColumnNames.Roll_EnemyClan, 55},
        {ColumnNames.Roll_Level, 55},
        {ColumnNames.Roll_Month, 50},
        {ColumnNames.Roll_Server, 55},
        {ColumnNames.Roll_VehicleLevel, 55},
         {ColumnNames.Roll_VehicleType, 45},
         {ColumnNames.Roll_VersionWithoutBuild, 60},
         {ColumnNames.Roll_VersionOnlyBuild, 55},
         {ColumnNames.Roll_VersionTwoDots, 55},
         {ColumnNames.Roll_Year, 45}
        }

    ''' <summary>
    ''' Both flags start False and become True only where other code sets them.
    ''' </summary>
    Private NeedSaveFiles As Boolean = False
    Private NeedSaveData As Boolean = False
    Private НачальнаяСтрокаКомбоБокса As String = "Добавить к равенству..."

    Private Property prevColumnName As String = ""
    Private Property prevCellValue As String = ""
    Private TempNode As New TreeNode

    Private NodeType_Level1 As String = ""
    Private NodeType_Level2 As String = ""
    Private NodeType_Level3 As String = ""

    Private TreeFilter As String = ""

    Private SelectedColumnName As String = ""

    Private ИдётПереключениеНоды As Boolean = False 'пока идёт присвоение новой коллекции к гриду и переименование текущей ноды

    Private ДатыБоёв As New List(Of String)
    Private МесяцыБоёв As New List(Of String)
    Private ВключенФильтрПоДнямБоёв As Boolean = False
    Private ЭтоМесяцыАНеДни As Boolean = False

    Private ВыключитьФильтрПоДнямБоёв As Boolean = False
    Private TabControl1_AutoChangeIndex As Boolean = False
    Private TabControl2_SelectedIndex As Integer = 0
    Private TabControl2_AutoChangeIndex As Boolean = False

    Private FoldersIndex As String = ""
    Private ИдётВключениеЧекбоксов As Boolean = False

    Private FoldersWithReplays As New DataTable("FoldersWithReplays")
    Private FWR_name As String = "Путь к папке"


    ''' <summary>
    ''' FoldersFile is combined from PrefsPath once, at construction, so a later change to PrefsPath
    ''' does not move it.
    ''' </summary>
    Dim FF_name As String = "mycollection_folders"
    Dim FoldersFile As String = IO.Path.Combine(PrefsPath, FF_name)
    Private FoldersForChecks As New List(Of String)
    Private Property FoldersToScan As New List(Of String)

    ''' <summary>
    ''' Tick counters start at zero. Int64 keeps large tick counts from overflowing.
    ''' </summary>
    Private startTics As Int64 = 0
    Private pauseTics As Int64 = 0
    Private lastVal As Int64 = 0


    Private ПрогрессБар As New cls_ProgressBarWG
    ''' <summary>
    ''' Declares two Integer fields on one line.
    ''' </summary>
    Private ширина As Integer = 550, высота As Integer = 50
    Private цветФона As Color = Color.FromArgb(25, 20, 18)
    Private цветРамки As Color = Color.FromArgb(60, 58, 48)
    Private цветНадписи As Color = Color.FromArgb(160, 160, 160)
    ''' <summary>
    ''' The brushes and the pen copy their colour when they are created, so reassigning a colour
    ''' field later leaves them unchanged.
    ''' </summary>
    Private кистьНадписи As New SolidBrush(цветНадписи)
    Private цветПроцентов As Color = Color.FromArgb(255, 255, 255)
    Private кистьПроцентов As New SolidBrush(цветПроцентов)
    Private кистьФона As New SolidBrush(цветФона)
    Private ручкаРамки As New Pen(цветРамки)
    Private шрифты As New cls_Шрифты
    ''' <summary>
    ''' This works because шрифты, declared on the line above, is already constructed when this
    ''' initializer runs.
    ''' </summary>
    Private шрифтНадписи As Font = шрифты.Использовать_Cuprum_Regular(11)

    Private рисоватьНижнююКартинку As Boolean = False

    Dim FAV_name As String = "myfavourites"
    ''' <summary>
    ''' Like FoldersFile, this path is fixed from PrefsPath when the form is built.
    ''' </summary>
    Dim FAVFile As String = IO.Path.Combine(PrefsPath, FAV_name)


    Dim FavouritesGrid As New DataTable
    Dim FavouritesNowInGrid As Boolean = False

    ''' <summary>
    ''' Dictionary keys compare ordinally and case-sensitively, as the list entries do.
    ''' </summary>
    Dim StringsOfCurrentResults As New List(Of OneStringOfResults)
    Dim ResultsFor_WN8_Calculation As New Dictionary(Of String, Cls_MiniStatistics)
    Dim ResultsFor_EFF_Calculation As New Cls_MiniStatistics

    Dim HavingFilesChange As Boolean = False 'у каких-то из известных реплеев изменились файлы

    ''' <summary>
    ''' The field initializers above run before InitializeComponent, so designer controls do not
    ''' exist yet while they run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure MyBase.Dispose runs even if components.Dispose throws.
        Try
            ' components stays Nothing when the designer created no components. The check also
            ' skips it when disposing is False, during finalization.
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
