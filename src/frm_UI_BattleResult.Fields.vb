' Partial class holding the battle result window's shared state: pop-up forms, flags for load and
' sort progress, the current table selection, column header texts and widths, colours, counters
' and a dictionary. The class also defines the constructor and the disposal of the designer's
' components.
Partial Public Class frm_UI_BattleResult
    Inherits System.Windows.Forms.Form

    'Является обязательной для конструктора форм Windows Forms

    Dim СменитьРеплейЧерезОстановкуСбораСтаты As Boolean = False

    ''' <summary>
    ''' Field initializers run before the constructor body, so both pop-up forms exist before
    ''' InitializeComponent runs; WithEvents lets Handles clauses bind to their events.
    ''' </summary>
    Private WithEvents _ОписаниеШеврона As New frm_UI_PopUp_Badge

    Private WithEvents _ОписаниеАнонима As New Frm_UI_PopUp_Anonim

    ' фиксируем момент отрисовки таблиц
    Dim loadComplete As Boolean = False
    ''' <summary>
    ''' Starts True while loadComplete starts False, so a sort is not treated as pending before the
    ''' tables are first drawn.
    ''' </summary>
    Dim сортировкаЗавершена As Boolean = True


    Dim _выбранныйВТаблице_BattleID As String = ""
    Dim выбранныйВТаблице_WGID As String = ""

    Dim столбСортинг As String = ""

    Dim столбБоец As String = "Боец"
    Dim столбМашина As String = "Машина"
    Dim столбУрон As String = "Урон"
    Dim столбОпыт As String = "Опыт"
    Dim столбIDвБою As String = "IDвБою"
    Dim столбФраги As String = "Фр."
    Dim столбWn8 As String = ""  ' это дин. столбец
    Dim столбEff As String = ""  ' это дин. столбец
    Dim ширинаСтаткиWn8 As Integer = 32
    Dim ширинаСтаткиEff As Integer = 23
    Dim ширинаПятьЦифр As Integer = 50

    Dim показатьТестовыйСтолбец As Boolean = False

    Dim заголовокФормы As String = "Командный результат"

    Dim результатБоя As String = ""


    Dim back_Color As Color = Color.FromArgb(64, 65, 49)
    ''' <summary>
    ''' Header colour is a slightly darker shade of the body colour: 53,54,35 against 64,65,49.
    ''' </summary>
    Dim back_Color_column_header As Color = Color.FromArgb(53, 54, 35)


    Dim ссылкаНаСайтКттс As String = ""

    Dim ширинаИмени As Integer = 130
    Dim тт1 As Integer = 0
    Dim тт2 As Integer = 0
    Dim ст1 As Integer = 0
    Dim ст2 As Integer = 0
    Dim лт1 As Integer = 0
    Dim лт2 As Integer = 0
    Dim пт1 As Integer = 0
    Dim пт2 As Integer = 0
    Dim сау1 As Integer = 0
    Dim сау2 As Integer = 0
    Dim health1 As Integer = 0
    Dim health2 As Integer = 0

    ' чтобы не вызывалась отрисова. в то время когда процесс сбора статистики еще не завершен

    Dim идетПерерисовкаРезультатовИгрока As Boolean = False
    Dim статаЗагружена As Boolean = False


    Dim КоординатыОкнаНаграды As New Dictionary(Of String, Integer)

    Dim ПоследняяПоказаннаяАчивка As String = ""


    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist before any other code
    ''' touches them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not from the finalizer, and
            ' only when the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if releasing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
