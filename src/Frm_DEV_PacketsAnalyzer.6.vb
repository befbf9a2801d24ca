Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

#Region "Разметка и интерпретация"
    ''' <summary>
    ''' Reads every row's interpreter label (column 2) and writes the read value (column 3).
    ''' </summary>
    Public Sub ИнтерпретироватьПоМеткам()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Clears the read value of row x and paints its value cell white.
    ''' </summary>
    Public Sub ЭтуСтрокуБелым(x As Integer)
        Throw New NotImplementedException()
    End Sub

    Public Sub ОтобразитьИгроковПакета()
        Throw New NotImplementedException()
    End Sub

    Public Sub ПодсветитьПакет()
        Throw New NotImplementedException()
    End Sub

    Public Function ИнтерпретироватьКак_UInt16(x As Integer) As String
        Throw New NotImplementedException()
    End Function

    Public Function ИнтерпретироватьКак_UInt32(x As Integer) As String
        Throw New NotImplementedException()
    End Function

    Public Function ИнтерпретироватьКак_UInt64(x As Integer) As String
        Throw New NotImplementedException()
    End Function
#End Region

#Region "Метки по коду пакета"
    Public Sub РасставитьМеткиПоКодуПакета_8()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_15()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_22()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_23()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_24()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_26()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_27()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_31()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_32()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_35()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_45()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_48()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_49()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_59()
        Throw New NotImplementedException()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
        Throw New NotImplementedException()
    End Sub

    ''' <summary>
    ''' Labels the type-0 tag stream from row startPoint on.
    ''' </summary>
    Public Sub ВыполнитьПоиск85(startPoint As Integer)
        Throw New NotImplementedException()
    End Sub
#End Region

#Region "Фильтр по байтам"
    ''' <summary>
    ''' True when the byte filter is off or the packet holds the wanted bytes at Num_Position.
    ''' </summary>
    Function PacketAllowedByBytesFilter(bytes() As Byte) As Boolean
        Throw New NotImplementedException()
    End Function

    Sub SetInputValueToUInt64Value()
        Throw New NotImplementedException()
    End Sub
#End Region

#Region "Форма и карта пакетов"
    Public Sub УстановитьНачальныйРазмерПоложениеФормы()
        Throw New NotImplementedException()
    End Sub

    Public Sub ПоказатьКартуПакетов()
        Throw New NotImplementedException()
    End Sub
#End Region

End Class
