' Builds and paints the battle result window's skin. The side strip resource is tiled down the
' full height, then the top and bottom pieces go over it. The title and the centred battle result
' are drawn with a black outline, and in blogger battle modes the two team emblems are stamped
' into the lower corners before the bitmap becomes BackgroundImage. The other methods reparent
' listed controls to the form and make them transparent over that background, and apply textColor
' to labels and the checkbox.
Imports System.ComponentModel

Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

#Region "Шрифты"
    Public ReadOnly Property Шрифты As New cls_Шрифты
#End Region

    Public ReadOnly Property ОписаниеШеврона As frm_UI_PopUp_Badge 'отдельная функия для формирования настраиваемой подсказки для значка игрока ,теперь по клику на шеврон наводим подсказку
        Get
            Return _ОписаниеШеврона
        End Get
    End Property
    Public ReadOnly Property ОписаниеАнонима As Frm_UI_PopUp_Anonim
        Get
            Return _ОписаниеАнонима
        End Get
    End Property
    ''' <summary>
    ''' Each assignment also looks up the matching WGID through the current replay's matrix, so the
    ''' two selections stay in step; a replay must be loaded before this is set.
    ''' </summary>
    Public Property выбранныйВТаблице_BattleID As String
        Set(value As String)
            _выбранныйВТаблице_BattleID = value
            выбранныйВТаблице_WGID = Mod_MyReplays.ThisReplay.Matrix.BattleId_WgId(value)
        End Set
        Get
            Return _выбранныйВТаблице_BattleID
        End Get
    End Property

    ''' <summary>
    ''' Формирует дизайн формы и отрисовывает его
    ''' </summary>
    Private Sub СоздатьДизайнФормы()
        ' The canvas takes the form's size at call time, so the form should already have its final
        ' Width and Height.
        Dim ФонФормы = New Bitmap(Me.Width, Me.Height)  'заготовка для фона
        Dim фоновыйРисовальщик = Graphics.FromImage(ФонФормы)
        'вначале закрашиваем весь фон

        Dim БоковинкиФормы = New Bitmap(My.Resources._window_middle)
        Dim ВысотаБоковины = БоковинкиФормы.Height
        ' The loop includes Height itself, so with height 600 and a 250-pixel strip, tiles land at
        ' 0, 250 and 500; the last overruns and is clipped. Each tile is stretched to the full
        ' width.
        For i As Integer = 0 To Me.Height Step ВысотаБоковины
            Using фоновыйРисовальщик1 = Graphics.FromImage(ФонФормы), БоковинкиФормы1 = New Bitmap(БоковинкиФормы)
                фоновыйРисовальщик1.DrawImage(БоковинкиФормы1, 0, i, ФонФормы.Width, БоковинкиФормы.Height)
            End Using
        Next

        Dim Верх = New Bitmap(My.Resources._window_top)
        Dim ВысотаВерха = Верх.Height
        ' The top piece is drawn after the strips so it covers them.
        Using фоновыйРисовальщик1 = Graphics.FromImage(ФонФормы), верх1 = New Bitmap(Верх)
            фоновыйРисовальщик1.DrawImage(верх1, 0, 0, ФонФормы.Width, ВысотаВерха)
        End Using

        Dim Низ = New Bitmap(My.Resources._window_bottom)
        Dim ВысотаНиза = Низ.Height
        ' The bottom piece is anchored at Height minus its own height, overwriting the lowest
        ' strip.
        Using фоновыйРисовальщик1 = Graphics.FromImage(ФонФормы), низ1 = New Bitmap(Низ)
            фоновыйРисовальщик1.DrawImage(низ1, 0, ФонФормы.Height - ВысотаНиза, ФонФормы.Width, ВысотаНиза)
        End Using

        Dim ШрифтЗаголовка As Font = Шрифты.Использовать_Cuprum_Bold(12)
        фоновыйРисовальщик.DrawString(заголовокФормы, ШрифтЗаголовка, Brushes.Black, 20 - 1, 20)
        фоновыйРисовальщик.DrawString(заголовокФормы, ШрифтЗаголовка, Brushes.Black, 20 + 1, 20)
        фоновыйРисовальщик.DrawString(заголовокФормы, ШрифтЗаголовка, Brushes.WhiteSmoke, 20, 20)

        Dim Смещение = фоновыйРисовальщик.MeasureString(результатБоя, ШрифтЗаголовка)
        ' Centres the text horizontally: a 800-wide form and 200-wide text give x = 300.
        Dim ПозицияLeft = (Me.Width / 2) - Смещение.Width / 2
        Dim positionTop = 43
        фоновыйРисовальщик.DrawString(результатБоя, ШрифтЗаголовка, Brushes.Black, ПозицияLeft - 1, positionTop)
        фоновыйРисовальщик.DrawString(результатБоя, ШрифтЗаголовка, Brushes.Black, ПозицияLeft + 1, positionTop)
        фоновыйРисовальщик.DrawString(результатБоя, ШрифтЗаголовка, Brushes.WhiteSmoke, ПозицияLeft, positionTop)

        'а теперь рисуем эмблемы блогеров на основе полученных кодов брндов и непокрашенному фону в парсере
        БитваБлогеров_парсер2021(ФонФормы)

        Me.BackgroundImage = ФонФормы
        АктивироватьКнопкуЗакрытия()
    End Sub

    ''' <summary>
    ''' Draws straight onto the passed bitmap. In modes other than the three blogger battles it
    ''' returns without touching it.
    ''' </summary>
    Public Sub БитваБлогеров_парсер2021(ByRef картинка As Bitmap)
        Dim режим = Mod_MyReplays.ThisReplay.Arena.RollPrefs.РежимИгры
        If режим = СписокРежимов.БитваБлогеров2020 Or режим = СписокРежимов.БитваБлогеров2021 Or режим = СписокРежимов.БитваБлогеров2025 Then

            Dim КодКоманды1 = 0
            Dim КодКоманды2 = 0
            ' The author's team code comes first, so their emblem is drawn on the left. A team
            ' other than "1" or "2" leaves both codes at 0.
            Select Case Mod_MyReplays.ThisReplay.Author.Team
                Case "1"
                    КодКоманды1 = Convert.ToInt32(Mod_MyReplays.ThisReplay.Arena.TeamPrefs("1").КодБлогера)
                    КодКоманды2 = Convert.ToInt32(Mod_MyReplays.ThisReplay.Arena.TeamPrefs("2").КодБлогера)
                Case "2"
                    КодКоманды1 = Convert.ToInt32(Mod_MyReplays.ThisReplay.Arena.TeamPrefs("2").КодБлогера)
                    КодКоманды2 = Convert.ToInt32(Mod_MyReplays.ThisReplay.Arena.TeamPrefs("1").КодБлогера)
                Case Else
                    Exit Select
            End Select


            ' Blank 118x220 bitmaps stand in until the mode's case replaces them with the real
            ' emblems.
            Dim ЭмблемаБлогера1 = New Bitmap(118, 220)
            Dim ЭмблемаБлогера2 = New Bitmap(118, 220)
            Select Case режим
                Case СписокРежимов.БитваБлогеров2020
                    ЭмблемаБлогера1 = Mod_Глобальный.ПолучитьКартинкуБлогера2020(КодКоманды1)
                    ЭмблемаБлогера2 = Mod_Глобальный.ПолучитьКартинкуБлогера2020(КодКоманды2)
                Case СписокРежимов.БитваБлогеров2021
                    ЭмблемаБлогера1 = Mod_Глобальный.ПолучитьКартинкуБлогера2021(КодКоманды1)
                    ЭмблемаБлогера2 = Mod_Глобальный.ПолучитьКартинкуБлогера2021(КодКоманды2)
                Case СписокРежимов.БитваБлогеров2025
                    ЭмблемаБлогера1 = Mod_Глобальный.ПолучитьКартинкуБлогера2025(КодКоманды1)
                    ЭмблемаБлогера2 = Mod_Глобальный.ПолучитьКартинкуБлогера2025(КодКоманды2)
                Case Else
            End Select
            Using фоновыйРисовальщик1 = Graphics.FromImage(картинка)
                ' Emblem 1 sits 20 pixels from the left edge, bottom-aligned to the canvas.
                Using ЭмблемаБлогера1Копия = New Bitmap(ЭмблемаБлогера1)
                    фоновыйРисовальщик1.DrawImage(ЭмблемаБлогера1Копия, 20, картинка.Height - ЭмблемаБлогера1.Height, ЭмблемаБлогера1.Width, ЭмблемаБлогера1.Height)
                End Using
                Using ЭмблемаБлогера2Копия = New Bitmap(ЭмблемаБлогера2)
                    фоновыйРисовальщик1.DrawImage(ЭмблемаБлогера2Копия, картинка.Width - (ЭмблемаБлогера2.Width + 20), картинка.Height - ЭмблемаБлогера2.Height, ЭмблемаБлогера2.Width, ЭмблемаБлогера2.Height)
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Функция делает прозрачным фон всем элементам формы
    ''' </summary>
    Public Sub НастроитьПрозрачностьЭлементов()
        Dim фоновыеЭлементы = {RadioButton0, RadioButton1, RadioButton2, RadioButton3, RadioButton4, RadioButton5, RadioButton6, RadioButton7, PictureBox_TopLine, Panel_Результаты, LinkLabel1, CheckBox_realNames, Label_AchievList, Picture_Achievements, Label_accountDBID}
        ' Every listed control gets the same two steps. Transparency only shows the painted
        ' background when the form itself is the parent.
        For i = 0 To фоновыеЭлементы.Count - 1
            Dim Элемент1 = фоновыеЭлементы(i)
            Элемент1.Parent = Me  'чтобы пробивать фон элементом, холст должен быть родителем
            Элемент1.BackColor = Color.Transparent  'а теперь прозрачен
        Next
    End Sub

    Public Sub ОформитьПодкрасыФормы()
        ' Gives these labels, the link label, and the stats request label the one shared textColor
        ' so they read the same against the skin.
        Label4.ForeColor = textColor
        Label3.ForeColor = textColor
        Label5.ForeColor = textColor
        Label7.ForeColor = textColor
        Label9.ForeColor = textColor
        Label10.ForeColor = textColor
        Label_AchievList.ForeColor = textColor
        Label_accountDBID.ForeColor = textColor

        BTTL_1.ForeColor = textColor
        LabelЗапросСтаты1.ForeColor = textColor

        CheckBox_realNames.ForeColor = textColor
    End Sub

End Class
