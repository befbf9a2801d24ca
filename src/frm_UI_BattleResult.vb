' Holds the declared state of a Windows Forms window built around two mirrored grids. Each column
' object suffixed 2 has a counterpart in the first grid, as text or image cells. Beside the grid
' columns sit Win32 system-menu imports and flags, memory of the last sort, integer bounds marking
' anonymous entries in each table, the last mouse cell per grid, and a popup form created with
' this one.
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Second-grid columns; image columns hold pictures, while text columns of similar names hold
    ''' values, so the two must be kept paired when editing.
    ''' </summary>
    Friend WithEvents Vehicle2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Player2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents badge2pic As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents platoon2pic As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents stats2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents eff2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sorting2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TEST2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents platoon2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents badge2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isAlive_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isTeamKiller2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rank2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NamePict2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents vehType2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents anonim_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' First-grid columns; the names follow no single suffix scheme (Sorting against Sorting2, ID
    ''' against ID2), so match counterparts by role rather than by spelling.
    ''' </summary>
    Friend WithEvents Sorting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stats As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents eff1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents platoon1pic As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents badge1pic As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Player As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Vehicle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vehType1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ContourIcon1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Frags As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ассистFull As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Damage As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Xp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NamePict1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents TEST1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents platoon1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents badge1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isAlive_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents isTeamKiller1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rank1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents anonim_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' These use short type names, which resolves only through a project-level import of
    ''' System.Windows.Forms.
    ''' </summary>
    Friend WithEvents PictureBox_Routes As PictureBox
    Friend WithEvents Label_AchievList As Label
    Friend WithEvents Picture_Achievements As PictureBox
    Friend WithEvents Label_accountDBID As Label

    ''' <summary>
    ''' GetSystemMenu returns the window's system menu handle, and EnableMenuItem changes one item
    ''' on it; combined with the constants below they can gray or restore the close command.
    ''' </summary>
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hwnd As Integer, ByVal revert As Integer) As Integer
    Private Declare Function EnableMenuItem Lib "user32" (ByVal menu As Integer, ByVal ideEnableItem As Integer, ByVal enable As Integer) As Integer

    ''' <summary>
    ''' Keeps a whole KeyEventArgs rather than a direction value; it stays Nothing until assigned.
    ''' </summary>
    Private НаправлениеСменыРеплея As KeyEventArgs

    ''' <summary>
    ''' Sort memory starts as Nothing strings, and предНаправление starts at Ascending because that
    ''' enum member is zero.
    ''' </summary>
    Dim lastSorted As String
    Dim последнийОтсортированный As String
    Dim последнийКликнутый As String
    Dim предНаправление As ListSortDirection
    Dim dotz As String


    ''' <summary>
    ''' MF_BYCOMMAND and MF_ENABLED are both zero, so MF_BYCOMMAND Or MF_GRAYED gives 1 and only the
    ''' grayed bit changes the item.
    ''' </summary>
    Private Const SC_CLOSE As Integer = &HF060
    Private Const MF_BYCOMMAND As Integer = &H0&
    Private Const MF_GRAYED As Integer = &H1&
    Private Const MF_ENABLED As Integer = &H0&


    ' Переменные для колонки имени
    Dim строка_name As Integer
    ''' <summary>
    ''' Both start at 0 until set.
    ''' </summary>
    Dim строка_clanAbbrev As Integer

    Dim myTeam As String

    Dim startLocation As Size


    Dim высотаЛинииСчёта As Integer

    ' --- КООРДИНАТЫ НАЗВАНИЙ НАГРАД В ОКНЕ НАГРАД
    Dim КоординатыНаград() As String

    ' --- КООРДИНАТЫ МЕСТ НАХОЖДЕНИЯ АНОНИМОВ В ТАБЛИЦАХ
    Private столбецАнонимСоюзники As Integer
    ''' <summary>
    ''' Each table gets a start column and an edge column, with top and bottom rows below, giving a
    ''' rectangle; all are 0 until filled, which is also a valid cell index.
    ''' </summary>
    Private столбецАнонимСоюзникиКрай As Integer
    Private столбецАнонимПротивники As Integer
    Private столбецАнонимПротивникиКрай As Integer

    Private строкаАнонимСоюзникиВерх As Integer
    Private строкаАнонимСоюзникиНиз As Integer

    Private строкаАнонимПротивникиВерх As Integer
    Private строкаАнонимПротивникиНиз As Integer

    ''' <summary>
    ''' Last mouse cell per grid; the default 0,0 looks the same as the top-left cell.
    ''' </summary>
    Private dt1_mouse_Row As Integer
    Private dt1_mouse_Column As Integer

    Private dt2_mouse_Row As Integer
    Private dt2_mouse_Column As Integer

    ''' <summary>
    ''' Built by the field initializer whenever this form is constructed; WithEvents lets Handles
    ''' clauses bind to its events.
    ''' </summary>
    Private WithEvents _ФормаОписанияАчивки As New frm_UI_PopUp_AchieveDescription


End Class
