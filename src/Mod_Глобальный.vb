''' <summary>
''' What the windows share: the colours of the interface and of the ratings, the program's state
''' flags, placing windows and writing text files.
''' </summary>
Public Module Mod_Глобальный
    Public textColor As Color = Color.FromArgb(200, 200, 190)
    Public fonColor As Color = Color.FromArgb(25, 20, 18)

    ''' <summary>The rating scale, from the worst to the unique.</summary>
    Public col_1_very_bad As Color = Color.FromArgb(254, 14, 0)
    Public col_2_bad As Color = Color.FromArgb(254, 121, 3)
    Public col_3_normal As Color = Color.FromArgb(248, 244, 0)
    Public col_4_good As Color = Color.FromArgb(96, 255, 0)
    Public col_5_very_good As Color = Color.FromArgb(2, 201, 179)
    Public col_6_unique As Color = Color.FromArgb(208, 66, 243)

    ''' <summary>Set when the main window has finished starting.</summary>
    Public loadingComplete As Boolean = False
    ''' <summary>Set when the program is being closed.</summary>
    Public завершитьРаботу As Boolean = False

    ''' <summary>
    ''' Writes the text over the file, in the encoding the readers of these files use.
    ''' </summary>
    Public Sub ЗаписатьТекстВФайл(текст As String, файл As String)
        IO.File.WriteAllText(файл, текст, System.Text.Encoding.Default)
    End Sub

    ''' <summary>
    ''' Places my form so that its centre is the other form's centre. The flag is False at every
    ''' caller and changes nothing.
    ''' </summary>
    Public Sub РазместитьМоюФормуПоЦентруДругой(моя As Form, другая As Form, flag As Boolean)
        моя.Location = New Point(другая.Left + (другая.Width - моя.Width) \ 2, другая.Top + (другая.Height - моя.Height) \ 2)
    End Sub

    ''' <summary>
    ''' Places the other form so that its centre is my form's centre.
    ''' </summary>
    Public Sub РазместитьДругуюФормуПоЦентруМоей(другая As Form, моя As Form)
        РазместитьМоюФормуПоЦентруДругой(другая, моя, False)
    End Sub

    ''' <summary>
    ''' A lookup table's array field, read by its exact name. Mono's late binding finds no member
    ''' whose name holds a capital Cyrillic letter, so the tables held in untyped variables are read
    ''' through this.
    ''' </summary>
    Public Function ПолеТаблицы(таблица As Object, имя As String) As String()
        Return таблица.GetType().GetField(имя).GetValue(таблица)
    End Function

    Public Function ПолучитьКартинкуБлогера2020(код As Integer) As Bitmap
        Return New Cls_GetBitmap().FromSource("ui_commonResult_bob2020_blogger" & код & ".png", False)
    End Function

    Public Function ПолучитьКартинкуБлогера2021(код As Integer) As Bitmap
        Return New Cls_GetBitmap().FromSource("ui_commonResult_bob2021_blogger" & код & ".png", False)
    End Function

    Public Function ПолучитьКартинкуБлогера2025(код As Integer) As Bitmap
        Return New Cls_GetBitmap().FromSource("ui_commonResult_bob2025_blogger" & код & ".png", False)
    End Function
End Module
