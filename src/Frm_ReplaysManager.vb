Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Frm_ReplaysManager
    Inherits System.Windows.Forms.Form

    'Требуется конструктором форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button_ResetIndex As Button
    Friend WithEvents AddAllToFavouritesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SeeInMainFormToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label_DropHere As Label
    Friend WithEvents Button_Сумма As Button
    Friend WithEvents Button_RescanCollection As Button
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents BW_AutoCheckForNewFiles As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage_Tree As TabPage
    Friend WithEvents TabPage_ColumnsPrefs As TabPage
    Friend WithEvents TabPage_IndexPrefs As TabPage
    Friend WithEvents Button_LastBattleDay As Button
    Friend WithEvents Label_CurrentDay As Label
    Friend WithEvents Button_NextDay As Button
    Friend WithEvents Button_PrevDay As Button
    Friend WithEvents GroupBox12 As GroupBox
    Friend WithEvents CheckBox_Месяцы As CheckBox

#Region "Объявление переменных"
	Dim Cancel_cur As Cursor



	Dim ТекущаяДатаБоёв As String
	Dim ПредыдущаяДатаБоёв As String
	Dim СледующаяДатаБоёв As String

	Dim ТекущийМесяцБоёв As String
	Dim ПредыдущийМесяцБоёв As String
	Dim СледующийМесяцБоёв As String

	Dim курсорНадТаблицей As Integer



	Dim сделатьПаузу As Boolean
	Dim завершитьПрогноз As Boolean
	Dim прогноз As String

	Dim statusPict As Bitmap

    'Любая строка в гриде - по сути наш единственный результат, для которого всё уже рассчитано в таблице
    Dim CurrentResults As SummaryResults
    'В этой коллекции собираем строчки, которые идут в сумму

#End Region

#Region "Подключаем курсоры"
	''' <summary>
	''' The Unicode CharSet matches the W entry point, so the path is passed as UTF-16. A file that
	''' cannot be loaded gives IntPtr.Zero, which must be checked before the handle is wrapped in a
	''' Cursor.
	''' </summary>
	<DllImport("user32.dll", EntryPoint:="LoadCursorFromFileW", CharSet:=CharSet.Unicode)> Public Shared Function LoadCursorFromFile(ByVal str As String) As IntPtr
	End Function

#End Region

#Region "Для прогрессбара на таскбаре"
	''' <summary>
	''' Milliseconds of a monotonic clock, from Stopwatch, which Mono runs (kernel32's
	''' GetTickCount64 is not there). Only differences of two readings mean anything.
	''' </summary>
	Public Shared Function GetTickCount() As Long
        Return Stopwatch.GetTimestamp() \ (Stopwatch.Frequency \ 1000)
    End Function

#End Region


    End Class
