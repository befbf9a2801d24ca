' Sets up and fills a battle-result form with two parallel grids: DataGridView1 and DataGridView2,
' whose matching columns carry a "2" suffix. ЗагрузитьКомандныйРезультат is the entry point. It
' may close the form at once; otherwise it picks a wide layout with the minimap or a narrow one,
' styles and renames the columns, fills the tables and builds the результатБоя caption. It then
' redraws the form and starts per-player statistics loading and its timer. The resize methods
' share высотаЛинииСчёта with the drawing code, and the Shown handler finishes by selecting a
' player and setting loadComplete.
Option Explicit On


Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are looked up by their designer names, so each name here must exist in its grid, or
    ''' the property access fails. DataGridView2 repeats DataGridView1's setup with "2"-suffixed
    ''' names, so a change to one grid usually needs the same change to the other.
    ''' </summary>
    Public Sub ПереименоватьСтолбцы()
        DataGridView1.Columns("Sorting").HeaderText = столбСортинг
        DataGridView1.Columns("Player").HeaderText = столбБоец
        ' The name column is one pixel wider than ширинаИмени; for example, 120 gives 121.
        DataGridView1.Columns("Player").Width = ширинаИмени + 1
        DataGridView1.Columns("Vehicle").HeaderText = столбМашина
        DataGridView1.Columns("Damage").HeaderText = столбУрон
        DataGridView1.Columns("Xp").HeaderText = столбОпыт
        DataGridView1.Columns("ID").HeaderText = столбIDвБою
        DataGridView1.Columns("Frags").HeaderText = столбФраги
        DataGridView1.Columns("stats").HeaderText = столбWn8
        DataGridView1.Columns("eff1").HeaderText = столбEff

        ' Frags takes both its minimum and its current width from the Wn8 width, while stats gets
        ' only a minimum and can still be widened.
        DataGridView1.Columns("Frags").MinimumWidth = ширинаСтаткиWn8
        DataGridView1.Columns("Frags").Width = ширинаСтаткиWn8
        DataGridView1.Columns("stats").MinimumWidth = ширинаСтаткиWn8
        DataGridView1.Columns("eff1").MinimumWidth = ширинаСтаткиEff

        DataGridView1.Columns("Damage").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("Xp").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns("Frags").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridView2.Columns("Sorting2").HeaderText = столбСортинг
        DataGridView2.Columns("Player2").HeaderText = столбБоец
        DataGridView2.Columns("Player2").Width = ширинаИмени + 1
        DataGridView2.Columns("Vehicle2").HeaderText = столбМашина
        DataGridView2.Columns("Damage2").HeaderText = столбУрон
        DataGridView2.Columns("Xp2").HeaderText = столбОпыт
        DataGridView2.Columns("ID2").HeaderText = столбIDвБою
        DataGridView2.Columns("Frags2").HeaderText = столбФраги
        DataGridView2.Columns("stats2").HeaderText = столбWn8
        DataGridView2.Columns("eff2").HeaderText = столбEff

        DataGridView2.Columns("Frags2").MinimumWidth = ширинаСтаткиWn8
        DataGridView2.Columns("Frags2").Width = ширинаСтаткиWn8
        DataGridView2.Columns("stats2").MinimumWidth = ширинаСтаткиWn8
        DataGridView2.Columns("eff2").MinimumWidth = ширинаСтаткиEff

        ' One flag shows or hides the test column in both grids together.
        DataGridView1.Columns("TEST1").Visible = показатьТестовыйСтолбец
        DataGridView2.Columns("TEST2").Visible = показатьТестовыйСтолбец


        DataGridView2.Columns("Damage2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Xp2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Frags2").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter


        ' With header visual styles on, WinForms ignores the header BackColor and ForeColor below,
        ' so this must stay False for the custom header colours to show.
        DataGridView1.EnableHeadersVisualStyles = False
        DataGridView1.ColumnHeadersDefaultCellStyle.BackColor = back_Color_column_header
        DataGridView1.ColumnHeadersDefaultCellStyle.ForeColor = textColor

        DataGridView2.EnableHeadersVisualStyles = False
        DataGridView2.ColumnHeadersDefaultCellStyle.BackColor = back_Color_column_header
        DataGridView2.ColumnHeadersDefaultCellStyle.ForeColor = textColor


        ''чтобы отдельные ячейки не различались при выделении их задним фоном
        DataGridView1.Columns("Sorting").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("Player").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("Vehicle").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("Damage").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("Xp").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("ID").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("Frags").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("stats").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("eff1").DefaultCellStyle.SelectionBackColor = Color.Transparent

        ' The image columns are included too, so a selected row shows no per-cell background
        ' difference, icons included.
        DataGridView1.Columns("badge1pic").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("platoon1pic").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("vehType1").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView1.Columns("ContourIcon1").DefaultCellStyle.SelectionBackColor = Color.Transparent

        DataGridView2.Columns("Sorting2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("Player2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("Vehicle2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("Damage2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("Xp2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("ID2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("Frags2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("stats2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("eff2").DefaultCellStyle.SelectionBackColor = Color.Transparent

        DataGridView2.Columns("badge2pic").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("platoon2pic").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("vehType2").DefaultCellStyle.SelectionBackColor = Color.Transparent
        DataGridView2.Columns("ContourIcon2").DefaultCellStyle.SelectionBackColor = Color.Transparent


        DataGridView1.BackgroundColor = back_Color
        DataGridView2.BackgroundColor = back_Color

        ' The header alignments are mirrored between the grids: Player is left and Vehicle right
        ' in the first, and the reverse in the second.
        DataGridView1.Columns("Player").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView1.Columns("Vehicle").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView2.Columns("Vehicle2").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridView2.Columns("Player2").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    ''' <summary>
    ''' loadComplete becomes True only after the first call to ВыбранДругойИгрок with
    ''' выбранныйВТаблице_BattleID has returned.
    ''' </summary>
    Private Sub BattleResult_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Mono raises Shown even when Load has closed the window.
        If IsDisposed Then Exit Sub
        ВыбранДругойИгрок(выбранныйВТаблице_BattleID)
        loadComplete = True
    End Sub
    ''' <summary>
    ''' Widens the form to at least 1650. The design and the picture above the tables are rebuilt
    ''' only when the width actually changed; for example, 1400 becomes 1650 and is redrawn, while
    ''' 1800 is left alone. The minimap is fetched and shown on every call.
    ''' </summary>
    Public Sub СменитьРазмерФормыДляПросмотраМаршрутов()

        Dim новоеСодержание As New Size(Me.Size)

        If новоеСодержание.Width < 1650 Then
            новоеСодержание.Width = 1650
            Me.Size = новоеСодержание
            СоздатьДизайнФормы()
            НарисоватьКартинкуНадТаблицами()
        End If


        ' A new drawing object is created on every call to produce the minimap bitmap.
        Dim See_Map As New Cls_РисованиеИнтерфейса
        Dim bitmap1 As Bitmap
        bitmap1 = See_Map.ПолучитьМиникарту()
        PictureBox_Routes.BackgroundImage = bitmap1
        PictureBox_Routes.Visible = True

        высотаЛинииСчёта = 45
    End Sub
    ''' <summary>
    ''' Narrow layout: caps the width at 1280 (for example, 1650 becomes 1280), hides the minimap
    ''' and uses a score-line height of 50 instead of 45.
    ''' </summary>
    Public Sub СменитьРазмерФормыДляПросмотраБезМаршрутов()
        Dim новоеСодержание As New Size(Me.Size)
        If новоеСодержание.Width > 1280 Then
            новоеСодержание.Width = 1280
            Me.Size = новоеСодержание
            СоздатьДизайнФормы()
            НарисоватьКартинкуНадТаблицами()
        End If
        PictureBox_Routes.Visible = False

        высотаЛинииСчёта = 50
    End Sub

    Public Sub ЗагрузитьКомандныйРезультат()

        ' Unless developer mode is on or the details button is enabled in the replay's
        ' preferences, the form closes before any layout or data work.
        If GlobalPref.РежимРазработчикаВключен = False AndAlso ThisReplay.UI_Prefs.ПоказатьКнопкуДеталейБоя = False Then
            Me.Close() : Exit Sub
        End If

        ' The layout is chosen first because it resizes the form and sets высотаЛинииСчёта before
        ' anything is drawn.
        If ThisReplay.UI_Prefs.ПоказатьМиникартуНаФормеДеталей = True Then
            СменитьРазмерФормыДляПросмотраМаршрутов()
        Else
            СменитьРазмерФормыДляПросмотраБезМаршрутов()
        End If

        ' The AppStarting cursor is set here and is not restored within this method.
        Me.Cursor = Cursors.AppStarting

        ОформитьПодкрасыФормы()

        ПереименоватьСтолбцы()

        PictureBox_TopLine.AllowDrop = True


        НаполнитьТаблицы()

        АвторазмерПоКоличествуБойцов_парсер2021()

        Me.Text = заголовокФормы

        ' The author's team string is the key into TeamsResult and also appears in the text. The
        ' caption reads result - extended result - date - battle type " на карте " map name, then
        ' the team; for example, team "1" ends with "(1-й респ)".
        Dim НашаКоманда As String = ThisReplay.Author.Team
        результатБоя = ThisReplay.RollResult.TeamsResult(НашаКоманда).РезультатБоя & " - " & ThisReplay.RollResult.TeamsResult(НашаКоманда).РезультатБояРасширенно
        результатБоя &= " - " & ThisReplay.Arena.RollDate.ДатаТекстом()
        результатБоя &= " - " & ThisReplay.Arena.RollPrefs.ВидБоя & " на карте " & ThisReplay.Arena.MapPrefs.РусскоеИмяКарты & " (" & НашаКоманда & "-й респ)"

        НастроитьПрозрачностьЭлементов()

        СоздатьДизайнФормы()
        НарисоватьКартинкуНадТаблицами()
        Запустить_ПолучениеРезультатовИгрокаДляВсехУчастниковКатки()
        ЗапуститьТаймерСтатистики()
        ' The timer is started explicitly right after ЗапуститьТаймерСтатистики, as the last step
        ' of loading.
        Timer_СтатистикиВсехИгроков.Start()
    End Sub
End Class
