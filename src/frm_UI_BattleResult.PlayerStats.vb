' Fills the battle-result form's two team tables and its detail panel from the replay in
' Mod_MyReplays.ThisReplay. Rank chevrons and badges are cut or loaded as bitmaps into image
' columns, and the window height is set from the larger team's size. Timer_СтатистикиВсехИгроков
' calls ПоказатьСтатувТаблице on each tick until every row's account in Аккаунты is ready.
' Timer_ПоказатьСтаткуВыбранногоИгрока does the same for the selected player through
' ПоказатьСтатистикуИгрока. Cell clicks store выбранныйВТаблице_BattleID and pass it to
' ВыбранДругойИгрок. ПоказатьРезультатыИгрока and НарисоватьНаградыИгрока fill the selected
' player's vehicle panel and medal strip, and the medal strip also records which medal lies under
' each x pixel.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Text.Encoding
Imports System.IO
Imports System.Text
Imports System.Math

Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

#Region "Показать шевроны"
    ''' <summary>
    ''' Picks a chevron sprite strip by the replay's roll year, then gives each row of both tables
    ''' its own 24x24 bitmap cut from that strip.
    ''' </summary>
    Sub ПоказатьРанговыеШевроны()
        Dim loadTargetFile As New Cls_GetBitmap()
        Dim годРандома As Integer = Mod_MyReplays.ThisReplay.Arena.RollDate.Год
        Dim FileSource1 As String = "ui_battleResult_rangi2017.png"
        Dim загружено As Boolean
        Dim ranksBitmap As Bitmap = loadTargetFile.FromSource(FileSource1, загружено)
        ' Years before 2018 keep the 2017 strip loaded above. 2018 switches to its own strip, and
        ' every later year uses the 2019 strip.
        If годРандома = 2018 Then
            ranksBitmap = New Bitmap(loadTargetFile.FromSource("ui_battleResult_rangi2018.png", загружено))
        ElseIf годРандома > 2018 Then
            ranksBitmap = New Bitmap(loadTargetFile.FromSource("ui_battleResult_rangi2019.png", загружено))
        End If
        ' загружено reflects the last strip that was loaded. If that load failed, no chevrons are
        ' set in either table.
        If Not загружено Then Return

        For i = 0 To DataGridView1.RowCount - 1
            Dim rank As String = DataGridView1.Item("rank1", i).Value
            ' Each row needs a new bitmap because the grid cell keeps a reference to the image it
            ' is given.
            Dim tmpBmp As New Bitmap(24, 24)
            ' Each rank has a 24 px cell in a horizontal sprite strip that starts at x 1, so rank
            ' 3 is read from x 1 + 24*2 = 49. The rank cell must hold numeric text, or CDbl throws.
            Dim смещениеX = CType(1 + 24 * (CDbl(rank) - 1), Integer)
            Dim trg As New Rectangle(смещениеX, 1, 24, 24)

            Using g As Graphics = Graphics.FromImage(tmpBmp)
                ' The 24x24 source and destination rectangles have the same size and
                ' GraphicsUnit.Pixel is used, so the chevron is copied 1:1 with no scaling.
                g.DrawImage(ranksBitmap, New Rectangle(0, 0, 24, 24), trg, GraphicsUnit.Pixel)
            End Using
            DataGridView1.Item("platoon1pic", i).Value = tmpBmp
        Next

        ' Same cut for team 2, reading rank2 and writing platoon2pic. trg.Width and trg.Height
        ' below are both 24, so the result matches the first loop.
        For i = 0 To DataGridView2.RowCount - 1
            Dim rank As String = DataGridView2.Item("rank2", i).Value
            Dim tmpBmp As New Bitmap(24, 24)
            Dim смещениеX = CType(1 + 24 * (CDbl(rank) - 1), Integer)
            Dim trg As New Rectangle(смещениеX, 1, 24, 24)

            Using g As Graphics = Graphics.FromImage(tmpBmp)
                g.DrawImage(ranksBitmap, New Rectangle(0, 0, trg.Width, trg.Height), trg, GraphicsUnit.Pixel)
            End Using
            DataGridView2.Item("platoon2pic", i).Value = tmpBmp
        Next

    End Sub
#End Region

#Region "Показать Бейджи"
    ''' <summary>
    ''' Loads each row's badge from the file named in badge1 or badge2. A successful load is passed
    ''' through СместитьБейдж before it goes into the picture column. An empty name gets a blank 1x1
    ''' bitmap, and a failed load stores whatever FromSource returned as it is.
    ''' </summary>
    Sub ПоказатьБейджи()
        Dim loadTargetFile As New Cls_GetBitmap()

        For i = 0 To DataGridView1.RowCount - 1
            Dim file As String = DataGridView1.Item("badge1", i).Value
            ' In VB a Dim inside a loop without an initializer keeps its value from the previous
            ' pass. The explicit False stops an earlier row's successful load from counting for an
            ' empty name, which skips FromSource.
            Dim загружено As Boolean = False
            ' file.Count counts characters, so the cell must hold a string. A Nothing value would
            ' throw here.
            Dim badge As Bitmap = If(file.Count > 0, loadTargetFile.FromSource(file, загружено), New Bitmap(1, 1))
            If загружено Then
                DataGridView1.Item("badge1pic", i).Value = СместитьБейдж(badge)
            Else
                DataGridView1.Item("badge1pic", i).Value = badge
            End If

        Next

        For i = 0 To DataGridView2.RowCount - 1
            Dim file As String = DataGridView2.Item("badge2", i).Value
            Dim загружено As Boolean = False
            Dim badge As Bitmap = If(file.Count > 0, loadTargetFile.FromSource(file, загружено), New Bitmap(1, 1))
            If загружено Then
                DataGridView2.Item("badge2pic", i).Value = СместитьБейдж(badge)
            Else
                DataGridView2.Item("badge2pic", i).Value = badge
            End If
        Next

    End Sub
#End Region

#Region "Авторазмер по количеству бойцов парсер2021"
    ''' <summary>
    ''' Height is 22 px per row of the larger team, clamped to 15..30 rows, plus 371 px for the top
    ''' of the window, and capped at the screen height less 40. For example, teams of 15 and 7 give
    ''' 15*22+371 = 701. Thirty players give 1031, and on a 1080 px screen the top is 1040\2 -
    ''' 1031\2 = 520 - 515 = 5. The window is centred horizontally on frm_UI_Main.
    ''' </summary>
    Sub АвторазмерПоКоличествуБойцов_парсер2021()
        ' startLocation is reused as the new position: its Width carries the X and its Height the
        ' Y.
        startLocation = Location
        Dim newSize As New Size
        newSize.Width = Me.Width
        Dim верхняяЧастьОкна As Integer = 371
        Dim высотаЯчейкиТаблицы As Integer = 22
        Dim количествоИгроков_Первая_Команда As Integer = Mod_MyReplays.ThisReplay.Arena.TeamPrefs("1").ИгрокиЭтойКоманды.Count
        Dim количествоИгроков_Вторая_Команда As Integer = Mod_MyReplays.ThisReplay.Arena.TeamPrefs("2").ИгрокиЭтойКоманды.Count
        Dim количествоИгроковДляПодсчетаВысоты As Integer
        Dim ВысотаРабочегоСтола As Integer = Screen.PrimaryScreen.Bounds.Height - 40
        Dim ЦентрЭкрана_Высота As Integer = ВысотаРабочегоСтола \ 2
        Dim ЦентрПрограммы_X As Integer
        Dim УгловГлавнойФормы_X As Integer
        Dim ШиринаГлавнойФормы_X As Integer
        ' Takes the larger team count. On a tie both counts are equal, so the Case Else value is
        ' correct.
        Select Case количествоИгроков_Первая_Команда
            Case < количествоИгроков_Вторая_Команда
                количествоИгроковДляПодсчетаВысоты = количествоИгроков_Вторая_Команда
            Case Else
                количествоИгроковДляПодсчетаВысоты = количествоИгроков_Первая_Команда
        End Select

        ' The clamp keeps the window between 15 and 30 rows tall, whatever the real team sizes.
        If количествоИгроковДляПодсчетаВысоты > 30 Then количествоИгроковДляПодсчетаВысоты = 30
        If количествоИгроковДляПодсчетаВысоты < 15 Then количествоИгроковДляПодсчетаВысоты = 15
        Dim новаяВысота As Integer = количествоИгроковДляПодсчетаВысоты * высотаЯчейкиТаблицы + верхняяЧастьОкна
        ' When even the clamped height does not fit, the screen limit wins, and the grids must
        ' show fewer rows than players.
        If новаяВысота > ВысотаРабочегоСтола Then новаяВысота = ВысотаРабочегоСтола
        newSize.Height = новаяВысота
        ' Size is assigned before the X is computed, because the centring below reads Size.Width.
        Size = newSize
        startLocation.Height = ЦентрЭкрана_Высота - новаяВысота \ 2
        УгловГлавнойФормы_X = frm_UI_Main.Location.X
        ШиринаГлавнойФормы_X = frm_UI_Main.Size.Width
        ЦентрПрограммы_X = CInt(УгловГлавнойФормы_X + ШиринаГлавнойФормы_X / 2)
        startLocation.Width = CInt(ЦентрПрограммы_X - Size.Width / 2)
        Location = startLocation
    End Sub
#End Region

#Region "Timer_СтатистикиВсехИгроков.Tick"

    ''' <summary>
    ''' Polls the statistics fill. If a replay change was requested while stats were loading, it
    ''' clears the request, stops polling, and hands НаправлениеСменыРеплея to the main form's key
    ''' handler with this form. Otherwise it keeps ticking until ПоказатьСтатувТаблице reports every
    ''' row done, then sets статаЗагружена.
    ''' </summary>
    Private Sub Timer_СтатистикиВсехИгроков_Tick(sender As Object, e As EventArgs) Handles Timer_СтатистикиВсехИгроков.Tick

        'Показать Статистику в Таблицах
        If СменитьРеплейЧерезОстановкуСбораСтаты Then
            СменитьРеплейЧерезОстановкуСбораСтаты = False
            Cursor = Cursors.Default
            Timer_СтатистикиВсехИгроков.Stop()
            frm_UI_Main.ГорячиеКлавишиДругихФорм(НаправлениеСменыРеплея, Me)
        Else
            If ПоказатьСтатувТаблице() Then
                Timer_СтатистикиВсехИгроков.Stop()
                ' The cursor is reset only when it is still AppStarting, so any other cursor set
                ' elsewhere is left alone.
                Dim ПалочкаВыполняется = (Cursor = Cursors.AppStarting)
                If ПалочкаВыполняется Then Cursor = Cursors.Default
                статаЗагружена = True
            End If
        End If
    End Sub
#End Region

#Region "Показать стату в таблице и Timer_СтатистикиВсехИгроков.Tick"
    ''' <summary>
    ''' Paints each row whose account entry is ready and returns True only when every row of both
    ''' tables has one. Rows missing from Аккаунты or not yet ready make the result False but do not
    ''' stop the other rows from painting, so repeated timer calls fill the tables in step by step.
    ''' Ready rows show the fixed texts wn8 and eff, coloured by the account's WN8 and EFF. Accounts
    ''' that do not exist show a red "- -".
    ''' </summary>
    Function ПоказатьСтатувТаблице() As Boolean
        'Показать Статистику в Таблицах
        ПоказатьСтатувТаблице = True
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' The ID column holds the in-battle ID. Matrix.BattleId_WgId turns it into the account
            ' ID that Аккаунты is keyed by.
            Dim id As String = Mod_MyReplays.ThisReplay.Matrix.BattleId_WgId(DataGridView1.Item("ID", i).Value)
            If Аккаунты.ContainsKey(id) Then
                Dim a As СтатистикаАккаунта = Аккаунты(id)
                If a.Готова Then
                    If a.АккаунтСуществует Then
                        DataGridView1.Item("stats", i).Value = "wn8"
                        DataGridView1.Item("stats", i).Style.ForeColor = SetWN8color(a.WN8)
                        DataGridView1.Item("eff1", i).Value = "eff"
                        DataGridView1.Item("eff1", i).Style.ForeColor = SetEFcolor(a.EFF)
                    Else
                        DataGridView1.Item("stats", i).Style.ForeColor = Drawing.Color.Red
                        DataGridView1.Item("stats", i).Value = "- -"
                        DataGridView1.Item("eff1", i).Style.ForeColor = Drawing.Color.Red
                        DataGridView1.Item("eff1", i).Value = "- -"
                    End If
                Else
                    ПоказатьСтатувТаблице = False
                End If
            Else
                ПоказатьСтатувТаблице = False
            End If
        Next

        ' Same pass for team 2, using columns ID2, stats2 and eff2.
        For i As Integer = 0 To DataGridView2.RowCount - 1
            Dim id As String = Mod_MyReplays.ThisReplay.Matrix.BattleId_WgId(DataGridView2.Item("ID2", i).Value)
            If Аккаунты.ContainsKey(id) Then
                Dim a As СтатистикаАккаунта = Аккаунты(id)
                If a.Готова Then
                    If a.АккаунтСуществует Then
                        DataGridView2.Item("stats2", i).Value = "wn8"
                        DataGridView2.Item("stats2", i).Style.ForeColor = SetWN8color(a.WN8)
                        DataGridView2.Item("eff2", i).Value = "eff"
                        DataGridView2.Item("eff2", i).Style.ForeColor = SetEFcolor(a.EFF)
                    Else
                        DataGridView2.Item("stats2", i).Style.ForeColor = Drawing.Color.Red
                        DataGridView2.Item("stats2", i).Value = "- -"
                        DataGridView2.Item("eff2", i).Style.ForeColor = Drawing.Color.Red
                        DataGridView2.Item("eff2", i).Value = "- -"
                    End If
                Else
                    ПоказатьСтатувТаблице = False
                End If
            Else
                ПоказатьСтатувТаблице = False
            End If
        Next

    End Function
#End Region

#Region "DataGridView1_CellClick"
    ''' <summary>
    ''' Clicks only change the selected player after both loadComplete and сортировкаЗавершена are
    ''' set. RowIndex -1 is the header row and is ignored. Both grids are cleared of selection in
    ''' every case, so no row stays highlighted.
    ''' </summary>
    Private Sub DataGridView1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If loadComplete And сортировкаЗавершена Then
            If e.RowIndex > -1 Then
                выбранныйВТаблице_BattleID = DataGridView1.Item("ID", e.RowIndex).Value
                ВыбранДругойИгрок(выбранныйВТаблице_BattleID)
            End If
        End If
        DataGridView1.ClearSelection()
        DataGridView2.ClearSelection()
    End Sub
#End Region

#Region "DataGridView2_CellClick"
    ''' <summary>
    ''' Same as the team 1 handler, but reads the in-battle ID from column ID2.
    ''' </summary>
    Private Sub DataGridView2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        If loadComplete And сортировкаЗавершена Then
            If e.RowIndex > -1 Then
                выбранныйВТаблице_BattleID = DataGridView2.Item("ID2", e.RowIndex).Value
                ВыбранДругойИгрок(выбранныйВТаблице_BattleID)
            End If
        End If
        DataGridView1.ClearSelection()
        DataGridView2.ClearSelection()
    End Sub
#End Region

#Region "Показать результаты игрока"
    ''' <summary>
    ''' Fills the result labels and tank picture for one player. номерМашины 0 means the whole
    ''' battle across all vehicles, and n ≥ 1 means the n-th entry of UsedVehicles.
    ''' идетПерерисовкаРезультатовИгрока stays True for the whole redraw.
    ''' </summary>
    Sub ПоказатьРезультатыИгрока(battle_id As String, Optional номерМашины As Integer = 0)
        Dim loadTargetFile As New Cls_GetBitmap()
        идетПерерисовкаРезультатовИгрока = True
        Dim загружено As Boolean

        Dim используемыеМашиныCount As Integer = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).ИспользованоМашин()
        ' In developer mode the label lists the achievement count, then one Russian name per line.
        If GlobalPref.РежимРазработчикаВключен AndAlso Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Achievments.Count > 0 Then
            Dim списокНаград As New StringBuilder()
            списокНаград.AppendLine(CStr(Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Achievments.Count))
            For Each someAchiev As String In Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Achievments.Keys
                списокНаград.AppendLine(Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Achievments(someAchiev).NameRussian)
            Next
            Label_AchievList.Text = списокНаград.ToString()
        Else
            Label_AchievList.Text = ""
        End If
        ' Without vehicle switching in the battle, every radio button is hidden and only the first
        ' vehicle's panels and icon are shown.
        Dim ВБоюЕстьСменаМашин = Mod_MyReplays.ThisReplay.Arena.RollPrefs.ВБоюЕстьСменаМашин
        Dim firstTank As String = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).GetVehiclesFirstKey()
        Dim filename As String = ""

        'берём первую запись об уроне и очки
        If Not ВБоюЕстьСменаМашин Then
            'отключение иконок
            RadioButton0.Visible = False
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton3.Visible = False
            RadioButton4.Visible = False
            RadioButton5.Visible = False
            RadioButton6.Visible = False
            RadioButton7.Visible = False

            Label3.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).ПолучитьЛевуюПанельДляФормыИтогов()
            Label4.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).ПолучитьПравуюПанельДляФормыИтогов()
            filename = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).Prefs.ФайлИконкиМашины
        Else
            If ВБоюЕстьСменаМашин = True Then
                If номерМашины = 0 Then RadioButton0.Checked = True
                If используемыеМашиныCount > 1 Then
                    ' The array is typed Object, so .Text and .Visible are late-bound. Button i
                    ' shows UsedVehicles(i-1) while the count is at least i. For example, a count
                    ' of 3 shows buttons 1 to 3 and hides 4 to 7. Only seven vehicle buttons
                    ' exist, so any vehicles beyond seven get none.
                    Dim радиокнопки As Object() = New Object() {RadioButton0, RadioButton1, RadioButton2, RadioButton3, RadioButton4, RadioButton5, RadioButton6, RadioButton7}
                    RadioButton0.Visible = True
                    RadioButton0.Text = "Все танки (" & используемыеМашиныCount & ")"
                    For i As Integer = 1 To 7
                        Dim радиокнопка As Object = радиокнопки(i)
                        If используемыеМашиныCount >= i Then
                            радиокнопка.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(
                                Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).UsedVehicles(i - 1)).Prefs.МашинаКратко
                            радиокнопка.Visible = True
                        Else
                            радиокнопка.Visible = False
                        End If
                    Next
                Else
                    ' With a single used vehicle, button 0 and one button for firstTank are shown,
                    ' and the rest are hidden.
                    RadioButton0.Visible = True
                    RadioButton0.Text = "Все танки (" & используемыеМашиныCount & ")"
                    RadioButton1.Visible = True
                    RadioButton1.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).Prefs.МашинаКратко
                    RadioButton2.Visible = False
                    RadioButton3.Visible = False
                    RadioButton4.Visible = False
                    RadioButton5.Visible = False
                    RadioButton6.Visible = False
                    RadioButton7.Visible = False
                End If
                ' The "0" case matches номерМашины 0. It shows the player-level totals, with the
                ' player's large rank picture in place of a vehicle icon.
                Select Case номерМашины
                    Case "0"
                        Label3.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).ПолучитьЛевуюПанельДляФормыИтогов()
                        Label4.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).ПолучитьПравуюПанельДляФормыИтогов()
                        filename = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).ФайлБольшойКартинкиЗванияЛФ
                    Case Else
                        ' firstTank is replaced by the chosen vehicle's key. номерМашины must not
                        ' exceed the size of UsedVehicles.
                        firstTank = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).UsedVehicles(номерМашины - 1)
                        Label3.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).ПолучитьЛевуюПанельДляФормыИтогов()
                        Label4.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).ПолучитьПравуюПанельДляФормыИтогов()
                        filename = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Vehicles(firstTank).Prefs.ФайлИконкиМашины
                End Select
            End If
        End If


        'Показать аватарку танка
        Dim img = PictureTank.Image
        ' Any foreground image still on PictureTank is disposed. The tank picture itself is set as
        ' the background image below.
        If img IsNot Nothing Then PictureTank.Image.Dispose()

        ' An empty file name skips loading, and загружено then stays False, so both an empty name
        ' and a failed load end up showing veh_noImage.
        Dim tmpTank = If(filename.Count > 0, loadTargetFile.FromSource(filename, загружено), My.Resources.veh_noImage)
        If Not загружено Then tmpTank = My.Resources.veh_noImage
        PictureTank.BackgroundImage = tmpTank

        идетПерерисовкаРезультатовИгрока = False
        'Прекратили перерисовывать
    End Sub
#End Region

#Region "Нарисовать ачивки Игрока"
    ''' <summary>
    ''' Draws the player's medals on a 1200x40 strip. It also fills КоординатыНаград, which maps
    ''' each x pixel to a medal key, and КоординатыОкнаНаграды, which maps each key to its centre x.
    ''' The left group grows leftward from x 440. The right group ends at x 680 + n*40 + 40 for n
    ''' medals.
    ''' </summary>
    Sub НарисоватьНаградыИгрока(battle_id As String)
        КоординатыОкнаНаграды = New Dictionary(Of String, Integer)
        КоординатыНаград = New String(1200) {}

        Dim AchievosБезОфицЛента As New List(Of String)
        Dim AchievosСОфицЛентом As New List(Of String)
        Dim AchievosСОфицЛентом1 As New List(Of String)
        Dim размерПиктограммыМедали As Integer = 40
        Dim AchievosИгрока As Dictionary(Of String, Cls_WR_AchievementInfo) = Mod_MyReplays.ThisReplay.Arena.Gamers(battle_id).Achievments

        For Each someAchiev As String In AchievosИгрока.Keys
            Select Case AchievosИгрока(someAchiev).RightPlace
                Case False 'Уникальные заработанные медали
                    ' Left-group medals exclude markOfMastery and marksOnGun, so those two are
                    ' never drawn in this strip.
                    If someAchiev <> "markOfMastery" AndAlso someAchiev <> "marksOnGun" Then AchievosБезОфицЛента.Add(someAchiev)
                Case True 'Снайперская пульля
                    Select Case AchievosИгрока(someAchiev).WithRibbon
                        Case False 'Если снайперская пуля неофициальная
                            AchievosСОфицЛентом1.Add(someAchiev)
                        Case True
                            AchievosСОфицЛентом.Add(someAchiev)
                    End Select
            End Select
        Next
        ' Ribboned right-place medals come first and unribboned ones after. The loop below walks
        ' this list backwards, so unribboned medals land furthest right.
        AchievosСОфицЛентом.AddRange(AchievosСОфицЛентом1)

        Dim DrawPic As New Bitmap(1200, размерПиктограммыМедали)
        Dim g As Graphics = Graphics.FromImage(DrawPic)
        ' With 3 right-place medals the first draw is at 680+120 = 800, then 760 and 720. The
        ' group therefore spans x 720 to 840.
        Dim pointAchivSnaybera As Integer = 680 + AchievosСОфицЛентом.Count * размерПиктограммыМедали
        Dim pointAchiev As Integer = 440

        Dim loadTargetFile As New Cls_GetBitmap()
        Dim загружено As Boolean
        Dim ImageAch As Bitmap

        Dim startY As Integer
        Dim finishY As Integer
        For i2 = 0 To AchievosСОфицЛентом.Count - 1
            Dim t = AchievosСОфицЛентом.Count
            ' Reverses the index so the last list entry is drawn first, at the largest x.
            Dim i = t - 1 - i2
            Dim someAchiev As String = AchievosСОфицЛентом.Item(i)
            Dim titlImage As String = AchievosИгрока(someAchiev).PictNorm
            Dim WithFond As Boolean = AchievosИгрока(someAchiev).WithRibbon
            If WithFond Then
                ' The ribbon is drawn before the medal so the medal icon lies on top of it. Its
                ' load flag is passed as a literal and is not read.
                Using ImageFond As New Bitmap(loadTargetFile.FromSource("ui_main_ribbon_for_medal.png", False))
                    g.DrawImage(ImageFond, pointAchivSnaybera, 1, размерПиктограммыМедали, размерПиктограммыМедали)
                End Using
            End If
            ' The load flag is not checked here, and whatever FromSource returns is drawn.
            ImageAch = loadTargetFile.FromSource(titlImage, загружено)
            g.DrawImage(ImageAch, pointAchivSnaybera, 1, размерПиктограммыМедали, размерПиктограммыМедали)

            startY = pointAchivSnaybera
            finishY = pointAchivSnaybera + размерПиктограммыМедали
            ' The range is inclusive, so 41 columns are written. The shared boundary pixel goes to
            ' the medal drawn next, the one to its left. Every x used must fall within the array's
            ' 0..1200 range.
            For i1 = startY To finishY
                КоординатыНаград(i1) = someAchiev
            Next
            КоординатыОкнаНаграды.Add(someAchiev, pointAchivSnaybera + размерПиктограммыМедали / 2)
            ' Moves one icon width left for the next, earlier list entry.
            pointAchivSnaybera -= размерПиктограммыМедали
        Next

        For i = 0 To AchievosБезОфицЛента.Count - 1
            Dim someAchiev As String = AchievosБезОфицЛента.Item(i)
            Dim titlImage As String = AchievosИгрока(someAchiev).PictNorm
            ImageAch = loadTargetFile.FromSource(titlImage, загружено)
            g.DrawImage(ImageAch, pointAchiev, 1, размерПиктограммыМедали, размерПиктограммыМедали)

            ' Left-group medals fill x from 440 downward: the first is at 440, the second at 400,
            ' and so on.
            startY = pointAchiev
            finishY = pointAchiev + размерПиктограммыМедали
            For i2 = startY To finishY
                КоординатыНаград(i2) = someAchiev
            Next
            КоординатыОкнаНаграды.Add(someAchiev, pointAchiev + размерПиктограммыМедали / 2)

            pointAchiev -= размерПиктограммыМедали
        Next

        g.Dispose()
        ' The Graphics object is disposed before the bitmap is handed to Picture_Achievements.
        Picture_Achievements.Image = DrawPic
    End Sub
#End Region

#Region "Timer_ПоказатьСтаткуВыбранногоИгрока.Tick"
    ''' <summary>
    ''' ПоказатьСтатистикуИгрока stops this timer itself once the selected profile is ready.
    ''' </summary>
    Private Sub Timer_ПоказатьСтаткуВыбранногоИгрока_Tick(sender As Object, e As EventArgs) Handles Timer_ПоказатьСтаткуВыбранногоИгрока.Tick
        ПоказатьСтатистикуИгрока()
    End Sub
#End Region

#Region "Показать Стату Игрока"
    ''' <summary>
    ''' Builds a status code from three checks: 1 when the account is in Аккаунты, plus 10 when it
    ''' is ready, plus 100 when it exists. Only 0, 1, 11 and 111 can occur. Code 111 shows full
    ''' stats, 11 shows a missing or moved account, and lower codes show a growing row of dots while
    ''' loading.
    ''' </summary>
    Sub ПоказатьСтатистикуИгрока()
        Dim статусСтатистики As Integer = 0
        If Аккаунты.ContainsKey(выбранныйВТаблице_WGID) Then
            статусСтатистики += 1
            Dim profile As СтатистикаАккаунта = Аккаунты(выбранныйВТаблице_WGID)
            If profile.Готова Then
                Timer_ПоказатьСтаткуВыбранногоИгрока.Stop()
                статусСтатистики += 10
                If profile.АккаунтСуществует Then статусСтатистики += 100
            End If
            ' A profile whose region is "ru" gets the Lesta tooltip title. A missing result or any
            ' other region gets the WG title.
            If profile.Результаты IsNot Nothing AndAlso profile.Результаты.Регион = "ru" Then
                ToolTip_ЛичноеДело.ToolTipTitle = "Личное дело на сайте Lesta"
            Else
                ToolTip_ЛичноеДело.ToolTipTitle = "Личное дело на сайте WG"
            End If
        End If
        Select Case статусСтатистики
            Case 111
                With Аккаунты(выбранныйВТаблице_WGID)
                    BTTL_1.Text = .BattleCount & " боёв на " & .LastBattleDate.ToString("yyyy.MM.dd HH:mm")
                    WG_1.Text = .WGR
                    РЭ_1.Text = .EFF
                    WN_1.Text = .WN8
                    WIN_1.Text = .WinPercent & "%"
                    WG_1.ForeColor = SetWGRcolor(.WGR)
                    РЭ_1.ForeColor = SetEFcolor(.EFF)
                    WN_1.ForeColor = SetWN8color(.WN8)
                    WIN_1.ForeColor = SetWINcolor(.WinPercent)
                    Select Case Mod_MyReplays.ThisReplay.Arena.Gamers.ContainsKey(выбранныйВТаблице_BattleID)
                        Case False
                            LinkLabel1.Text = ""
                        Case True
                            ' An empty Ktts link leaves LinkLabel1 unchanged. Otherwise the site
                            ' link is the base link followed by the profile nickname.
                            Dim ссылкаНаКттс As String = Mod_MyReplays.ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).WebResourses.Ktts
                            If ссылкаНаКттс <> "" Then
                                Dim nicName As String = Mod_MyReplays.ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).Name
                                Dim nicName_Name As String = nicName
                                Dim nicName_NickName As String = .NickName
                                Dim nicName_NickName_Сравнение As String = nicName_NickName

                                ' On the Test cluster the replay name carries a 3-character region
                                ' suffix. That suffix is trimmed and replaced by a readable label,
                                ' and the profile nickname gets the matching suffix for
                                ' comparison. For example, "Abc_EU" becomes "Abc (EU)", and "Abc"
                                ' plus "_EU" equals the replay name. Asia and australia both map
                                ' to _SG.
                                Dim сервер As String = Mod_MyReplays.ThisReplay.Arena.ServerPrefs.ServerCluster
                                Select Case сервер
                                    Case "Test"
                                        If Аккаунты.ContainsKey(выбранныйВТаблице_WGID) Then
                                            Dim серверПолучатьИзПрофиля = Аккаунты(выбранныйВТаблице_WGID).Результаты.Регион
                                            Select Case серверПолучатьИзПрофиля
                                                Case "ru"
                                                    nicName_NickName_Сравнение &= $"_RU"
                                                    ' Mid with length nicName.Count - 3 needs a name at
                                                    ' least 3 characters long.
                                                    nicName_Name = $"{Mid(nicName, 1, nicName.Count - 3)} (RU)"
                                                Case "eu"
                                                    nicName_NickName_Сравнение &= $"_EU"
                                                    nicName_Name = $"{Mid(nicName, 1, nicName.Count - 3)} (EU)"
                                                Case "asia"
                                                    nicName_NickName_Сравнение &= $"_SG"
                                                    nicName_Name = $"{Mid(nicName, 1, nicName.Count - 3)} (Asia)"
                                                Case "australia"
                                                    nicName_NickName_Сравнение &= $"_SG"
                                                    nicName_Name = $"{Mid(nicName, 1, nicName.Count - 3)} (Asia)"
                                                Case "na"
                                                    nicName_NickName_Сравнение &= $"_NA"
                                                    nicName_Name = $"{Mid(nicName, 1, nicName.Count - 3)} (USA)"
                                            End Select
                                        End If
                                End Select
                                ссылкаНаСайтКттс = $"{ссылкаНаКттс}{nicName_NickName}"
                                ' When the profile nickname, with any suffix, differs from the
                                ' replay name, the nickname is added on a second line in
                                ' parentheses.
                                If nicName_NickName_Сравнение <> nicName Then nicName_Name &= $"{vbCrLf}({nicName_NickName})"
                                LinkLabel1.Text = nicName_Name
                            End If
                    End Select
                    LabelЗапросСтаты1.Visible = False
                    Stata_1.Visible = True
                End With
            ' Ready but missing accounts read .Результаты.МигрантНаЕвро, so Результаты must be set
            ' whenever Готова is True and АккаунтСуществует is False.
            Case 11
                With Аккаунты(выбранныйВТаблице_WGID)
                    If .Результаты.МигрантНаЕвро Then BTTL_1.Text = "Аккаунт перешёл в EU" Else BTTL_1.Text = "Аккаунт скрыт или удалён"
                    WG_1.Text = "- - -"
                    РЭ_1.Text = "- - -"
                    WN_1.Text = "- - -"
                    WIN_1.Text = "- -"
                    WG_1.ForeColor = Drawing.Color.White
                    РЭ_1.ForeColor = Drawing.Color.White
                    WN_1.ForeColor = Drawing.Color.White
                    WIN_1.ForeColor = Drawing.Color.White
                    Select Case Mod_MyReplays.ThisReplay.Arena.Gamers.ContainsKey(выбранныйВТаблице_BattleID)
                        Case False
                            LinkLabel1.Text = ""
                        Case True
                            LinkLabel1.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).Name
                    End Select
                    LabelЗапросСтаты1.Visible = False
                    Stata_1.Visible = True
                End With
            ' Code 0 or 1 means the stats are still loading. Each tick adds one dot, and after 26
            ' dots the label restarts from a single dot.
            Case < 11
                Stata_1.Visible = False
                LabelЗапросСтаты1.Visible = True
                If Len(dotz) > 25 Then dotz = "." Else dotz &= "."
                LabelЗапросСтаты1.Text = dotz
                Select Case Mod_MyReplays.ThisReplay.Arena.Gamers.ContainsKey(выбранныйВТаблице_BattleID)
                    Case False
                        LinkLabel1.Text = ""
                    Case True
                        LinkLabel1.Text = Mod_MyReplays.ThisReplay.Arena.Gamers(выбранныйВТаблице_BattleID).Name
                End Select
        End Select
    End Sub
#End Region

End Class
