' Loads the replay's packets into a collection, fills the type and length filter combos, and lets
' the user step forward or back to the next packet that passes the type, length, player and byte
' filters. Each navigation method computes a packet number through the ВычислитьКодПакета
' overloads, and ЗагрузитьПакет stops on the not-found value -1. Otherwise
' ЗагрузитьИОтрисоватьПакет loads the packet into RePaColl, and ОтрисоватьЗагруженныйПакет_NEW
' rebuilds VirTable and rebinds DGV. The combos, RePaColl, VirTable and TypeLensSum are shared by
' all steps. Throughout, -2 means "no type filter" or "start from the loaded packet", and -1 means
' "no length filter" or "not found".
Imports System.IO

Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

#Region "Загрузка пакетов из реплея"
    ''' <summary>
    ''' Clears the table and replaces the collection first, so an unprocessed replay leaves an empty
    ''' collection and empty grid. The type library is assigned before the packets are added.
    ''' </summary>
    Public Sub ЗагрузитьПакетыИзРеплея()
        VirTable.Clear()
        RePaColl = New Cls_ReplayPacketsCollection()
        If Not ThisReplay.BinaryPart.IsProcessed Then Exit Sub
        Dim PacketTypesLibrary As New Cls_PacketTypesLibrary()
        RePaColl.PacketTypesLibrary = PacketTypesLibrary.Build()
        RePaColl.AddPackets(ThisReplay.BinaryPart.Packets)

        '------- Наполняем ComboBox_Type ------
        ComboBox_Type.Items.Clear()
        ' The combo entries are strings, so the chat button is enabled only when the ChatMessage
        ' code, as a string, is among the listed types.
        ComboBox_Type.Items.AddRange(RePaColl.TypesForComboBox)
        Button_Chat.Enabled = RePaColl.TypesForComboBox.Contains(CStr(TypePacketID.ChatMessage))

        ' Requires at least one combo entry. Moving the selection from -1 to 0 raises
        ' ComboBox_Type_SelectedIndexChanged, which fills ComboBox_Len before packet 0 is drawn.
        ComboBox_Type.SelectedIndex = 0
        ЗагрузитьИОтрисоватьПакет(0)
    End Sub

    ''' <summary>
    ''' Single entry point for showing a packet by its index in the collection: load into RePaColl,
    ''' then redraw everything from Loaded_Packet.
    ''' </summary>
    Public Sub ЗагрузитьИОтрисоватьПакет(packetNum As Integer)
        RePaColl.ЗагрузитьПакет(packetNum)
        ОтрисоватьЗагруженныйПакет_NEW()
    End Sub
#End Region


#Region "Новая загрузка пакетов"
    ''' <summary>
    ''' A start point of -1 makes the forward search begin at index 0, so packet 0 itself can be the
    ''' match; the start-again button relies on this.
    ''' </summary>
    Public Sub ЗагрузитьСледующийПакетИзСтруктуры()
        ЗагрузитьПакет(ВычислитьКодСледующегоПакета(-1))
    End Sub

    ''' <summary>
    ''' Searches forward from the given packet number, excluding it, using the current combo
    ''' filters.
    ''' </summary>
    Public Sub ЗагрузитьСледующийПакетСКарты(ТочкаОтсчёта As Integer)
        ЗагрузитьПакет(ВычислитьКодСледующегоПакета(ТочкаОтсчёта))
    End Sub

    ''' <summary>
    ''' A start point of -2 means the search begins after the currently loaded packet.
    ''' </summary>
    Public Sub ЗагрузитьСледующийПакет()
        ЗагрузитьПакет(ВычислитьКодСледующегоПакета(-2))
    End Sub
    ''' <summary>
    ''' Uses the given type instead of ComboBox_Type, with no length filter, starting after the
    ''' loaded packet.
    ''' </summary>
    Public Sub ЗагрузитьСледующийПакет(typeSelected As Integer)
        ЗагрузитьПакет(ВычислитьКодПакета(True, typeSelected:=typeSelected))
    End Sub
    ''' <summary>
    ''' Uses the given type and length instead of the combos, starting after the loaded packet.
    ''' </summary>
    Public Sub ЗагрузитьСледующийПакет(typeSelected As Integer, lenSelected As Integer)
        ЗагрузитьПакет(ВычислитьКодПакета(True, typeSelected, lenSelected:=lenSelected))
    End Sub

    ''' <summary>
    ''' Searches backward from the loaded packet using the current combo filters.
    ''' </summary>
    Public Sub ЗагрузитьПредыдущийПакет()
        ЗагрузитьПакет(ВычислитьКодПредыдущегоПакета())
    End Sub

    ''' <summary>
    ''' -1 is the not-found result of the search; the message is shown and the packet currently
    ''' displayed stays as it is.
    ''' </summary>
    Public Sub ЗагрузитьПакет(packetNum As Integer)
        If packetNum = -1 Then
            MsgBox("Пакет не найден", MsgBoxStyle.Information)
            Exit Sub
        End If
        ЗагрузитьИОтрисоватьПакет(packetNum)

    End Sub

    ''' <summary>
    ''' The description is refreshed first. DataSource is detached before VirTable is cleared and
    ''' refilled and is reattached only after the byte rows, marks and players are added.
    ''' Interpretation runs after the rebinding.
    ''' </summary>
    Public Sub ОтрисоватьЗагруженныйПакет_NEW()
        ПоказатьОписаниеПакета_NEW() 'Обновили тексты ---- обновили название группБокс
        DGV.DataSource = Nothing
        VirTable.Clear()
        ЗаполнитьТаблицуБайтовПакета_NEW()
        РасставитьМеткиПоКодуПакета_NEW()
        ОтобразитьИгроковПакета()
        DGV.DataSource = VirTable
        ИнтерпретироватьПоМеткам()
        '-----------Выставление версии клиента,если пакет 0x18---------------
        If RePaColl.Loaded_Packet.Type = 24 Then
            If ВерсияКлиента = "" Then
                ВерсияКлиента = ВерсияКлиентаНабор
                Label_Client.Text = $"Клиент: {ВерсияКлиента} ({ThisReplay.Arena.ServerPrefs.ServerCluster})"
            End If
        End If
        '-----Конец Выставление версии клиента,если пакет 0x18-----------------
        ПодсветитьПакет()
        ' Column indexes 0 to 4 are the five columns created in СоздатьСтолбцыТаблицы. They are
        ' resized after rebinding because the grid columns come from VirTable.
        DGV.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ПоказатьСообщениеЧата()
    End Sub

    ''' <summary>
    ''' Texts come from the loaded packet in RePaColl, so it must already be loaded.
    ''' </summary>
    Sub ПоказатьОписаниеПакета_NEW()
        НазватьКнопкиВставки_NEW()
        GroupBox_CurrentPacket.Text = RePaColl.GetGroupBoxTitle()
        Label_НомерПакета.Text = RePaColl.GetTitle()
        RTB_текущийПакет.Text = RePaColl.GetDescription()
    End Sub

    Sub НазватьКнопкиВставки_NEW()
        ' The integers are converted implicitly to strings. The length excludes the 8 header bytes
        ' (Int32 type plus Single time), so a 20-byte packet shows 12.
        Dim typeStr As String = RePaColl.Loaded_Packet.Type
        Dim lenStr As String = RePaColl.Loaded_Packet.CurrentPacketLen - 8
        Button_TypeCopy.Text = $"+ {typeStr} --->"
        ' A copy button is disabled when its combo already shows the loaded packet's value,
        ' because copying would change nothing.
        Button_TypeCopy.Enabled = Not (ComboBox_Type.Text = typeStr)
        Button_LenCopy.Text = $"+ {lenStr} --->"
        Button_LenCopy.Enabled = Not (ComboBox_Len.Text = lenStr)
    End Sub


    ''' <summary>
    ''' Adds one row per byte. Only offsets 0 and 4 are labelled, as the starts of the Int32 type
    ''' and the Single time. ReadedValue is left empty for the later interpretation.
    ''' </summary>
    Public Sub ЗаполнитьТаблицуБайтовПакета_NEW()
        For i = 0 To RePaColl.Loaded_Packet.CurrentPacket.Count - 1
            Dim byteNumStr = Convert.ToString(i)
            Dim byteValueStr = Convert.ToString(RePaColl.Loaded_Packet.CurrentPacket(i))
            Dim interpretStr = "----"
            Dim descriptionStr = ""
            Select Case i
                Case 0
                    interpretStr = "Int32"
                    descriptionStr = "Тип пакета"
                Case 4
                    interpretStr = "Single"
                    descriptionStr = "Время, сек."
            End Select
            VirTable.Rows.Add(byteNumStr, byteValueStr, interpretStr, "", descriptionStr)
        Next
    End Sub

    ''' <summary>
    ''' Known types get their own marking routine. Types 6, 50, 55 and 61 first mark a byte counter
    ''' at offset 12 or 8. These four types and any unknown type then also get the generic marking.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_NEW()
        Dim packetType = RePaColl.Loaded_Packet.Type
        Dim tryMarkNumb = False
        Select Case packetType
            Case 0 : РасставитьМеткиПоКодуПакета_0()
            Case 5 : РасставитьМеткиПоКодуПакета_5()
            Case 6 : ОтметитьСчётчикБайтовПакета(12) : tryMarkNumb = True
            Case 8 : РасставитьМеткиПоКодуПакета_8()
            Case 15 : РасставитьМеткиПоКодуПакета_15()
            Case 22 : РасставитьМеткиПоКодуПакета_22()
            Case 23 : РасставитьМеткиПоКодуПакета_23()
            Case 24 : РасставитьМеткиПоКодуПакета_24()
            Case 26 : РасставитьМеткиПоКодуПакета_26()
            Case 27 : РасставитьМеткиПоКодуПакета_27()
            Case 31 : РасставитьМеткиПоКодуПакета_31()
            Case 32 : РасставитьМеткиПоКодуПакета_32()
            Case 35 : РасставитьМеткиПоКодуПакета_35()
            Case 45 : РасставитьМеткиПоКодуПакета_45()
            Case 48 : РасставитьМеткиПоКодуПакета_48()
            Case 49 : РасставитьМеткиПоКодуПакета_49()
            Case 50 : ОтметитьСчётчикБайтовПакета(8) : tryMarkNumb = True
            Case 55 : ОтметитьСчётчикБайтовПакета(8) : tryMarkNumb = True
            Case 59 : РасставитьМеткиПоКодуПакета_59()
            Case 61 : ОтметитьСчётчикБайтовПакета(8) : tryMarkNumb = True
            Case Else : tryMarkNumb = True
        End Select
        If tryMarkNumb Then РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

#End Region
#Region "Вычисление кода и Загрузка пакета по Типу и Длине"
    ''' <summary>
    ''' With the default -2, the search starts from the loaded packet.
    ''' </summary>
    Public Function ВычислитьКодСледующегоПакета(Optional ТочкаОтсчёта As Integer = -2) As Integer
        Return ВычислитьКодПакета(True, ТочкаОтсчёта)
    End Function

    Public Function ВычислитьКодПредыдущегоПакета() As Integer
        Return ВычислитьКодПакета(False)
    End Function

    ''' <summary>
    ''' "----" or empty text in a combo means no filter: -2 for type, -1 for length. Any other
    ''' non-numeric text typed into a combo makes Convert.ToInt32 throw FormatException.
    ''' </summary>
    Public Function ВычислитьКодПакета(вперед As Boolean, Optional ТочкаОтсчёта As Integer = -2) As Integer
        Dim typeSelected As Integer = -2
        If ComboBox_Type.Text <> "----" AndAlso ComboBox_Type.Text <> "" Then _
            typeSelected = Convert.ToInt32(ComboBox_Type.Text)
        Dim lenSelected As Integer = -1
        If ComboBox_Len.Text <> "----" AndAlso ComboBox_Len.Text <> "" Then _
            lenSelected = Convert.ToInt32(ComboBox_Len.Text)
        Return ВычислитьКодПакета(вперед, typeSelected, lenSelected, ТочкаОтсчёта)
    End Function

    Public Function ВычислитьКодПакета(вперед As Boolean, typeSelected As Integer, Optional ТочкаОтсчёта As Integer = -2) As Integer
        Return ВычислитьКодПакета(вперед, typeSelected, -1, ТочкаОтсчёта)

    End Function

    ''' <summary>
    ''' The start is the given point when it is above -2, otherwise the loaded packet's number, and
    ''' the start itself is never tested. Without the player filter, going forward from 10 over 100
    ''' packets tests 11 to 99, and going backward tests 9 down to 0. The first match wins; -1 means
    ''' none passed.
    ''' </summary>
    Public Function ВычислитьКодПакета(вперед As Boolean, typeSelected As Integer, lenSelected As Integer, Optional ТочкаОтсчёта As Integer = -2) As Integer

        Dim PkNum = If(ТочкаОтсчёта > -2, ТочкаОтсчёта, RePaColl.Loaded_Packet.Numer)
        Dim PacketsList = New List(Of Integer)
        Dim NextPacketNotFound = True
        '------  Начало определение поиска по игроку. Если поиск по игроку отключен (CheckBox), то сразу к след этапу Подстановка NextPacket------------------------
        If CheckBox_GamerSearchOn.Checked Then
            ' The player filter yields packet numbers in packet order; with none there is nothing
            ' to search, so -1 is returned after the message.
            PacketsList.AddRange(ПакетыФильтраИгроков())
            If PacketsList.Count = 0 Then
                MsgBox("Список фильтра пуст")
                Return -1
            End If

            Select Case вперед
                Case False
                    ' The list is in packet order. Index is the last listed packet before the
                    ' start, whether or not the start itself is listed; num walks it down to 0.
                    ' With none before, the index is -1, the loop does not run and nothing is found.
                    Dim Index As Integer = PacketsList.FindLastIndex(Function(n) n < PkNum)
                    For i = 0 To Index
                        Dim num = Index - i
                        Dim test = PacketsList(num)
                        Dim Pack() As Byte = RePaColl.MyPackets(test)
                        If ЭтотПакетПодходит_NEW(Pack, typeSelected, lenSelected) Then
                            NextPacketNotFound = False
                            PkNum = test
                            Exit For
                        End If
                    Next
                Case True
                    ' Index points at the first listed packet after the start. With list {3, 7,
                    ' 12} and start 7, Index is 2 and only 12 is tested. With none after, Index
                    ' becomes Count and the loop does not run.
                    Dim Index As Integer = PacketsList.FindIndex(Function(n) n > PkNum)
                    If Index = -1 Then Index = PacketsList.Count
                    For i = Index To PacketsList.Count - 1
                        Dim test = PacketsList(i)
                        Dim Pack() As Byte = RePaColl.MyPackets(test)
                        If ЭтотПакетПодходит_NEW(Pack, typeSelected, lenSelected) Then
                            NextPacketNotFound = False
                            PkNum = test
                            Exit For
                        End If
                    Next
            End Select

            '-------------- Конец SearchGamerPacket ------------и Вычисление PkNum
        Else 'CheckBox_GamerSearchOn  = NO
            Select Case вперед
                Case False
                    ' Walks num from PkNum-1 down to 0. When the start is 0, Index is -1 and
                    ' nothing is tested.
                    Dim Index As Integer = PkNum - 1
                    For i = 0 To Index
                        Dim num = Index - i
                        Dim Pack() As Byte = RePaColl.MyPackets(num)
                        If ЭтотПакетПодходит_NEW(Pack, typeSelected, lenSelected) Then
                            NextPacketNotFound = False
                            PkNum = num
                            Exit For
                        End If
                    Next
                Case True
                    ' Starting from -1, as ЗагрузитьСледующийПакетИзСтруктуры does, this begins
                    ' the scan at packet 0.
                    Dim Index As Integer = PkNum + 1
                    For i = Index To RePaColl.AllPacketsCount - 1
                        Dim Pack() As Byte = RePaColl.MyPackets(i)
                        If ЭтотПакетПодходит_NEW(Pack, typeSelected, lenSelected) Then
                            NextPacketNotFound = False
                            PkNum = i
                            Exit For
                        End If
                    Next
            End Select
        End If
        '------  Конец Сёрч по игроку------------------------

        If NextPacketNotFound Then PkNum = -1
        Return PkNum
    End Function


    '-------------------------------------Загрузка пакета по Типу и Длине 
#End Region

#Region "Проверка на соответствие Фильтру"
    ''' <summary>
    ''' Has no declared return type, so it returns the Boolean as Object. The byte filter is checked
    ''' first and can reject before any reading.
    ''' </summary>
    Function ЭтотПакетПодходит_NEW(bytes() As Byte, typeSelected As Integer, lenSelected As Integer)

        Dim result = False

        If Not PacketAllowedByBytesFilter(bytes) Then Return result

        Dim PkStream = New MemoryStream(bytes)
        Dim reader = New BinaryReader(PkStream)

        ' Reads the first four bytes little-endian; a packet shorter than four bytes makes
        ' ReadInt32 throw. A code of -1 is treated as 255, so selecting type 255 matches those
        ' packets.
        Dim thisCode As Integer = reader.ReadInt32
        If thisCode = -1 Then thisCode = 255

        '---------Проверка на Тип и Длине -------------------
        '----Сверка по типу----
        If typeSelected > -2 Then
            If thisCode = typeSelected Then
                '-----Сверка по Длине--------
                If lenSelected > -1 Then
                    Dim thisLen As Integer = bytes.Count - 8
                    If thisLen = lenSelected Then result = True
                Else
                    result = True
                End If
            End If
        Else
            result = True
        End If
        '-------------Конец проверка на Тип и Длине ------------------
        reader.Dispose()
        Return result
    End Function

#End Region




#Region "Кнопочки над DGV"


    ''' <summary>
    ''' Columns must exist before ЗагрузитьПакетыИзРеплея adds rows to VirTable, hence this order.
    ''' </summary>
    Private Sub Frm_DEV_PacketsAnalyzer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "Анализатор пакетов  v.2023-08-28  #1"
        УстановитьНачальныйРазмерПоложениеФормы()
        СоздатьСтолбцыТаблицы()
        ЗагрузитьПакетыИзРеплея()

    End Sub

    ''' <summary>
    ''' Five string columns, in the order of the Rows.Add arguments and of the DGV column indexes.
    ''' </summary>
    Public Sub СоздатьСтолбцыТаблицы()

        VirTable.Columns.Add("ByteNum", Type.GetType("System.String"))
        VirTable.Columns.Add("ByteValue", Type.GetType("System.String"))
        VirTable.Columns.Add("Interpretator", Type.GetType("System.String"))
        VirTable.Columns.Add("ReadedValue", Type.GetType("System.String"))
        VirTable.Columns.Add("Description", Type.GetType("System.String"))
    End Sub

    ''' <summary>
    ''' After the reset, the search starts at -1, so the first packet passing the current filters is
    ''' loaded, packet 0 included.
    ''' </summary>
    Private Sub Button_beginAgain_Click(sender As Object, e As EventArgs) Handles Button_beginAgain.Click
        Cursor = Cursors.AppStarting
        RePaColl.Loaded_Packet_Reset()
        ЗагрузитьСледующийПакетИзСтруктуры()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reloading the same number rebuilds the rows, marks and interpretation from the packet's
    ''' bytes.
    ''' </summary>
    Private Sub Button_ResetPackage_Click(sender As Object, e As EventArgs) Handles Button_ResetPackage.Click
        ЗагрузитьПакет(RePaColl.Loaded_Packet.Numer)
    End Sub

    ''' <summary>
    ''' Rebinds and reinterprets the rows already in VirTable without rebuilding them, so existing
    ''' marks are kept.
    ''' </summary>
    Public Sub ОбновитьПодкрасПакета()
        Cursor = Cursors.AppStarting
        DGV.DataSource = Nothing
        DGV.DataSource = VirTable
        ИнтерпретироватьПоМеткам()
        DGV.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Cursor = Cursors.Default
    End Sub



    Private Sub Button_LoadBefore_Click(sender As Object, e As EventArgs) Handles Button_LoadBefore.Click
        ЗагрузитьПредыдущийПакет()
    End Sub

    Private Sub Button_LoadNext_Click(sender As Object, e As EventArgs) Handles Button_LoadNext.Click
        ЗагрузитьСледующийПакет()
    End Sub

#End Region

#Region "Загрузка пакета по Типу и Длине"

    Private Sub ComboBox_Type_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_Type.SelectedIndexChanged
        Обновить_ComboBox_Type()
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' Requires a selected item. For a type, its lengths are read from PacketsTypeLenDict and their
    ''' packet counts are summed into TypeLensSum. Type 24 with {672: 1, 100: 3} gives items "----",
    ''' 100, 672 and a sum of 4.
    ''' </summary>
    Sub Обновить_ComboBox_Type()
        Dim thisType = ComboBox_Type.SelectedItem.ToString
        TypeLensSum = 0
        ComboBox_Len.Items.Clear()
        If thisType = "----" Then
            ComboBox_Len.Items.Add("----")
            Button_beginAgain.Text = "К первому пакету реплея"
        Else
            Dim code = Convert.ToInt32(thisType)
            Dim lensList = New List(Of Integer)
            For Each Len As Integer In RePaColl.PacketsTypeLenDict(code).Keys
                lensList.Add(Len)
                TypeLensSum += RePaColl.PacketsTypeLenDict(code)(Len)
            Next
            lensList.Sort()
            ' "----" is offered only when the type has more than one length. With a single length,
            ' the first item is that length, so selecting index 0 applies it at once.
            If lensList.Count > 1 Then
                ComboBox_Len.Items.Add("----")
                Button_beginAgain.Text = $"К первому пакету {thisType}"
            Else
                Button_beginAgain.Text = $"К первому пакету {thisType}-{lensList(0)}"
            End If
            For Each thisLen In lensList
                ComboBox_Len.Items.Add(thisLen)
            Next
        End If
        ' Selecting index 0 raises ComboBox_Len_SelectedIndexChanged, which updates the count
        ' label and the start-again button for the new length list.
        ComboBox_Len.SelectedIndex = 0
        ПоказатьКартуПакетов()
    End Sub

    Private Sub ComboBox_Len_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_Len.SelectedIndexChanged
        Обновить_ComboBox_Len()
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' The label depends on TypeLensSum, which Обновить_ComboBox_Type sets before it selects a
    ''' length.
    ''' </summary>
    Sub Обновить_ComboBox_Len()
        If ComboBox_Type.Text = "----" Then
            Label_AboutPackets.Text = ПолучитьИнфоКолвоПакетов(-2)
        ElseIf ComboBox_Len.Text = "----" Then
            Label_AboutPackets.Text = ПолучитьИнфоКолвоПакетов(-1)
        Else
            Dim typeNum = Convert.ToInt32(ComboBox_Type.Text)
            Dim lenNum = Convert.ToInt32(ComboBox_Len.Text)
            Label_AboutPackets.Text = ПолучитьИнфоКолвоПакетов(typeNum, lenNum)
            '   Если Label_AboutPackets.Text = "Всего таких пакетов: 1" << прокатывает формат "1-й пакет 24-672". Т.е. глянуть Код что будет при лишнем шаге.
            '	Не пойдем по этому пути т.к. вместо "Нет пакетов типа" будет транслирован любой другой пакет.
            '	Поэтому ближе к основной функции.
            Dim vpervom = If(Label_AboutPackets.Text = "Всего таких пакетов: 1", "", "первому ")
            ' When exactly one such packet exists the word "первому" is dropped, giving for
            ' example "К пакету 24-672".
            Button_beginAgain.Text = $"К {vpervom}пакету {typeNum}-{lenNum}"
        End If
        ПоказатьКартуПакетов()
    End Sub

    ''' <summary>
    ''' -2 gives the total packet count and -1 gives TypeLensSum for the selected type. Otherwise
    ''' the type and length pair must exist in PacketsTypeLenDict or the lookup throws
    ''' KeyNotFoundException.
    ''' </summary>
    Function ПолучитьИнфоКолвоПакетов(Optional typ As Integer = -2, Optional len As Integer = -1) As String
        Dim result As String
        If typ = -2 Then
            result = $"Всего пакетов: {RePaColl.AllPacketsCount}"
        ElseIf len = -1 Then
            result = $"Всего таких пакетов: {TypeLensSum}"
        Else

            Dim kolvoPk = RePaColl.PacketsTypeLenDict(typ)(len)
            result = $"Всего таких пакетов: {kolvoPk}"
        End If
        Return result
    End Function

    ''' <summary>
    ''' The packet map is redrawn after the type is copied into the combo.
    ''' </summary>
    Private Sub Button_TypeCopy_Click(sender As Object, e As EventArgs) Handles Button_TypeCopy.Click
        TypeCopy()
        ПоказатьКартуПакетов()
    End Sub

    ''' <summary>
    ''' Sets the combo text from the loaded packet's type. When it matches an item, the selection
    ''' changes and the type handler refills the length combo.
    ''' </summary>
    Sub TypeCopy()
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Type.Text = RePaColl.Loaded_Packet.Type
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' Sets the combo text to the given type, with the same effect as TypeCopy, then renames the
    ''' copy buttons.
    ''' </summary>
    Sub InstallType(Type As Integer)
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Type.Text = Type
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' Type is set before length so the length combo already holds that type's lengths when the
    ''' length text is assigned.
    ''' </summary>
    Sub InstallTypeAndLen(Type As Integer, Len As Integer)
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Type.Text = Type
        ComboBox_Len.Text = Len
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' Puts the type combo back to "----", so type searches no longer filter.
    ''' </summary>
    Private Sub Button_TypeZero_Click(sender As Object, e As EventArgs) Handles Button_TypeZero.Click
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Type.Text = "----"
        НазватьКнопкиВставки()
        ПоказатьКартуПакетов()
    End Sub

    ''' <summary>
    ''' The packet map is redrawn after the length is copied.
    ''' </summary>
    Private Sub Button_LenCopy_Click(sender As Object, e As EventArgs) Handles Button_LenCopy.Click
        LenCopy()
        ПоказатьКартуПакетов()
    End Sub
    ''' <summary>
    ''' Sets the type before the length, and gives the length without the 8 header bytes, matching
    ''' the values listed in ComboBox_Len.
    ''' </summary>
    Sub LenCopy()
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Type.Text = RePaColl.Loaded_Packet.Type
        ComboBox_Len.Text = RePaColl.Loaded_Packet.CurrentPacket.Length - 8
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' The packet map is redrawn after the length filter is cleared.
    ''' </summary>
    Private Sub Button_LenZero_Click(sender As Object, e As EventArgs) Handles Button_LenZero.Click
        LenZero()
        ПоказатьКартуПакетов()
    End Sub

    ''' <summary>
    ''' "----" removes only the length filter; the selected type stays.
    ''' </summary>
    Sub LenZero()
        If НельзяПродолжить() Then Exit Sub
        ComboBox_Len.Text = "----"
        НазватьКнопкиВставки()
    End Sub

    ''' <summary>
    ''' Filter changes are blocked when the file on disk is not a replay.
    ''' </summary>
    Function НельзяПродолжить() As Boolean
        Return Not ThisReplay.FileOnHdd.ThisIsReplay
    End Function
#End Region


End Class
