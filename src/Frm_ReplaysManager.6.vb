Partial Public Class Frm_ReplaysManager

    'В этом классе будет только код:
    '        часть6. загрузка коллекции, фильтры, избранное, индексация и строки таблицы сумм.

    ''' <summary>
    ''' Set while the saved collection is being loaded into the window.
    ''' </summary>
    Private ИдётЗагрузкаКоллекции As Boolean = False

#Region "Загрузка и сохранение"

    Public Sub НастроитьТаблицуПапок()
        Throw New NotImplementedException()
    End Sub

    Public Sub Load_ColumnVisibles()
        Throw New NotImplementedException()
    End Sub

    Public Sub LoadFavouritesFromFile()
        Throw New NotImplementedException()
    End Sub

    Public Sub ПереключитьЧекБоксыВидимостиСтолбцов()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' True when there is a saved collection index to load into the window.
    ''' </summary>
    Public Function ЕстьДанныеРеплеевДляЗагрузки() As Boolean
        Throw New NotImplementedException()
    End Function

    Public Sub ЗавершитьЗагрузку()
        Throw New NotImplementedException()
    End Sub

    Public Sub SaveData()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Fills one row of a collection table from the replay MiniKey (MiniReplay_Datas) found in the
    ''' file FilePath. MiniReplay_Files maps a path to a MiniKey, so НаполнитьТаблицу passes the
    ''' dictionary value (the MiniKey) first and the dictionary key (the path) second.
    ''' </summary>
    Public Sub ЗаполнитьСтрокуТаблицыРеплеев(ByVal Row As DataRow, ByVal MiniKey As String, ByVal FilePath As String)
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Reloads the collection from the index into the window.
    ''' </summary>
    Public Sub ЗапуститьПереЗагрузкуКоллекции()
        Throw New NotImplementedException()
    End Sub

#End Region

#Region "Фильтры"

    Public Sub ДобавитьФильтрПлюс()
        Throw New NotImplementedException()
    End Sub

    Public Sub ДобавитьФильтрМинус()
        Throw New NotImplementedException()
    End Sub

    Public Sub СбросФильтра()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Fills the lists of battle days and months. Button_NoFilter calls it with True after the
    ''' filter is reset.
    ''' </summary>
    Public Sub ЗаполнитьДатыБоёв(ByVal ПослеСбросаФильтра As Boolean)
        Throw New NotImplementedException()
    End Sub

    Public Sub ИзменилсяВыборЯчейки()
        Throw New NotImplementedException()
    End Sub

#End Region

#Region "Избранное и главная форма"

    Public Sub ShowFavouritesInGrid()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Opens the replay of the given DGV row in the main window.
    ''' </summary>
    Public Sub ОткрытьРеплейВГлавнойФорме(ByVal RowIndex As Integer)
        Throw New NotImplementedException()
    End Sub

#End Region

#Region "Индексация"

    ''' <summary>
    ''' Text that stands for the current list of collection folders, kept in FoldersIndex.
    ''' </summary>
    Public Function GetFoldersIndex() As String
        Throw New NotImplementedException()
    End Function

    Public Sub ЗапуститьИндексациюПапок()
        Throw New NotImplementedException()
    End Sub

#End Region

#Region "Строки таблицы сумм"

    ''' <summary>
    ''' Average or percent for the ∑ table, in the current (ru-RU) culture: up to two decimals and
    ''' grouped digits, with "%" after a percent. 1234.5 gives "1 234,5"; 52.345 as a percent gives
    ''' "52,35%".
    ''' </summary>
    Public Function ДробноеВстроку(ByVal Value As Double, ByVal ЭтоПроцент As Boolean) As String
        Dim Result As String = Value.ToString("#,##0.##")
        If ЭтоПроцент Then Result &= "%"
        Return Result
    End Function

    ''' <summary>
    ''' Total for the ∑ table: a whole number with grouped digits after one space. 0 gives " 0",
    ''' which CalculateAverageSummary tests for; 1234567 gives " 1 234 567".
    ''' </summary>
    Public Function СуммуВСтроку(ByVal Value As Long) As String
        Return " " & Value.ToString("#,##0")
    End Function

    ''' <summary>
    ''' One cell of the ∑ table: a space, the text padded to Length, and a "|" border. With Вправо
    ''' the text is aligned right and keeps one space before the border, otherwise it is aligned
    ''' left. Every cell adds two characters, so a cell of Length a + s + 2 spans two cells of
    ''' Length a and s exactly.
    ''' </summary>
    Public Function ВыровнятьСтрокуВправоНаДлину(ByVal Text As String, ByVal Length As Integer, ByVal Вправо As Boolean) As String
        Dim Cell As String
        If Вправо Then
            Cell = Text.PadLeft(Length - 1) & " "
        Else
            Cell = Text.PadRight(Length)
        End If
        Return " " & Cell & "|"
    End Function

#End Region

End Class
