Imports System.ComponentModel

Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form

#Region "Переменные картирования"
    Private КартаПакетов As New Cls_ThisReplayMap
    ''' <summary>
    ''' The packet under the mouse on the map and the mouse point; -1 when the mouse is off the map.
    ''' </summary>
    Private ПакетПодМышью As Integer = -1
    Private ТочкаМыши As Point
    Private ФормаЗакрывается As Boolean
    ''' <summary>
    ''' The filters the map was last drawn for, and UI-thread copies of the byte and player filters
    ''' for BW_MapPainter (Nothing when that filter is off).
    ''' </summary>
    Private ФильтрНарисованнойКарты As String = ""
    Private bytesFilter_For_BW As Byte()
    Private bytesPosition_For_BW As Integer
    Private gamersList_For_BW As HashSet(Of Integer)
#End Region

#Region "Разметка и интерпретация"
    ''' <summary>
    ''' Reads every row's interpreter label (column 2) and writes the read value (column 3). Rows
    ''' without a label, or whose value would run past the packet's end, are painted white.
    ''' </summary>
    Public Sub ИнтерпретироватьПоМеткам()
        Dim packetLen As Integer = RePaColl.Loaded_Packet.CurrentPacket.Length
        For i = 0 To VirTable.Rows.Count - 1
            Dim label As String = VirTable.Rows(i).Item(2).ToString()
            Dim size As Integer = 1
            Select Case label
                Case "Int16", "UInt16" : size = 2
                Case "Int32", "UInt32", "Single" : size = 4
                Case "Int64", "UInt64", "Double" : size = 8
            End Select
            If i + size > packetLen Then label = "----"
            Select Case label
                Case "Char" : ИнтерпретироватьЭтуСтрокуКак_Char(i, перекрасить:=True)
                Case "Byte" : ИнтерпретироватьЭтуСтрокуКак_byte(i, перекрасить:=True)
                Case "Int16" : ИнтерпретироватьЭтуСтрокуКак_int16(i, перекрасить:=True)
                Case "UInt16" : ИнтерпретироватьЭтуСтрокуКак_uint16(i, перекрасить:=True)
                Case "Int32" : ИнтерпретироватьЭтуСтрокуКак_int32(i, перекрасить:=True)
                Case "UInt32" : ИнтерпретироватьЭтуСтрокуКак_uint32(i, перекрасить:=True)
                Case "Int64" : ИнтерпретироватьЭтуСтрокуКак_int64(i, перекрасить:=True)
                Case "UInt64" : ИнтерпретироватьЭтуСтрокуКак_uint64(i, перекрасить:=True)
                Case "Single" : ИнтерпретироватьЭтуСтрокуКак_single(i, перекрасить:=True)
                Case "Double" : ИнтерпретироватьЭтуСтрокуКак_double(i, перекрасить:=True)
                Case Else : ЭтуСтрокуБелым(i)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Clears the read value of row x and paints its value cell white, which the bulk buttons
    ''' take as a blank value.
    ''' </summary>
    Public Sub ЭтуСтрокуБелым(x As Integer)
        VirTable.Rows(x).Item(3) = ""
        DGV.Rows(x).Cells(3).Style.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Labels each Int32 of the payload that is the battle id of a player in the packet with the
    ''' player's name.
    ''' </summary>
    Public Sub ОтобразитьИгроковПакета()
        Dim packet As Byte() = RePaColl.Loaded_Packet.CurrentPacket
        For Each id In RePaColl.Loaded_Packet.ИгрокиВПакете
            If Not ТакойБатлИдЕстьВ_JSON(id.ToString()) Then Continue For
            For pos = 8 To packet.Length - 4
                Dim label As String = VirTable.Rows(pos).Item(2).ToString()
                If BitConverter.ToInt32(packet, pos) = id AndAlso (label = "----" OrElse label = "Int32") Then
                    VirTable.Rows(pos).Item(2) = "Int32"
                    VirTable.Rows(pos).Item(4) = $"Игрок {ThisReplay.Arena.Gamers(id.ToString()).Name} (battleID)"
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Marks the loaded packet on the packets map.
    ''' </summary>
    Public Sub ПодсветитьПакет()
        PictureBox_PacketsMap.Invalidate()
    End Sub

    ' The form's own readers take the bytes of the packet on screen (the module's ones read the
    ' zero packet) and shadow the module's inside the form.
    Public Function ИнтерпретироватьКак_Byte(x As Integer) As String
        Return Convert.ToString(RePaColl.Loaded_Packet.CurrentPacket(x))
    End Function

    Public Function ИнтерпретироватьКак_Int16(x As Integer) As String
        Return Convert.ToString(BitConverter.ToInt16(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_UInt16(x As Integer) As String
        Return Convert.ToString(BitConverter.ToUInt16(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_Int32(x As Integer) As String
        Return Convert.ToString(BitConverter.ToInt32(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_UInt32(x As Integer) As String
        Return Convert.ToString(BitConverter.ToUInt32(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_Int64(x As Integer) As String
        Return Convert.ToString(BitConverter.ToInt64(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_UInt64(x As Integer) As String
        Return Convert.ToString(BitConverter.ToUInt64(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_Single(x As Integer) As String
        Return Convert.ToString(BitConverter.ToSingle(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function

    Public Function ИнтерпретироватьКак_Double(x As Integer) As String
        Return Convert.ToString(BitConverter.ToDouble(RePaColl.Loaded_Packet.CurrentPacket, x))
    End Function
#End Region

#Region "Метки по коду пакета"
    ' The layouts of types 8, 15, 22, 23, 26, 27, 32, 45, 48, 49 and 59 are not known yet; they get
    ' the generic marking.
    Public Sub РасставитьМеткиПоКодуПакета_8()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_15()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_22()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_23()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    ''' <summary>
    ''' UInt32 string length at 8, then the client version's characters from 12.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_24()
        Dim packet As Byte() = RePaColl.Loaded_Packet.CurrentPacket
        If packet.Length < 13 Then Exit Sub
        VirTable.Rows(8).Item(2) = "UInt32"
        VirTable.Rows(8).Item(4) = "Длина строки"
        VirTable.Rows(12).Item(4) = "Версия клиента"
        Dim lastChar As Long = Math.Min(11L + BitConverter.ToUInt32(packet, 8), packet.Length - 1)
        For x = 12 To lastChar
            VirTable.Rows(x).Item(2) = "Char"
        Next
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_26()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_27()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    ''' <summary>
    ''' Chat of clients before 0.9.14, laid out as type 35.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_31()
        РасставитьМеткиПоКодуПакета_35()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_32()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    ''' <summary>
    ''' Int32 sender at 8, then the message's characters from 12 to the last byte but one, as
    ''' ПоказатьСообщениеЧата reads them.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_35()
        Dim packet As Byte() = RePaColl.Loaded_Packet.CurrentPacket
        If packet.Length < 13 Then Exit Sub
        VirTable.Rows(8).Item(2) = "Int32"
        VirTable.Rows(8).Item(4) = "Отправитель"
        VirTable.Rows(12).Item(4) = "Сообщение чата"
        For x = 12 To packet.Length - 2
            VirTable.Rows(x).Item(2) = "Char"
        Next
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_45()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_48()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_49()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_59()
        РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
    End Sub

    ''' <summary>
    ''' The Int32 right after the header is the id of the object the packet is about (a vehicle's
    ''' battle id in the coordinates packets), unless a mark already took that place.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_ЛюбогоПрочего()
        If RePaColl.Loaded_Packet.CurrentPacket.Length < 12 Then Exit Sub
        If VirTable.Rows(8).Item(2).ToString() <> "----" Then Exit Sub
        VirTable.Rows(8).Item(2) = "Int32"
        VirTable.Rows(8).Item(4) = "ID объекта"
    End Sub

    ''' <summary>
    ''' Labels the type-0 tag stream from row startPoint on, with the markers Enrich_TeamOpponentNames
    ''' reads: 85 string, 73 digits up to byte 10, 74 Int32, 75 byte, 77 Int16.
    ''' </summary>
    Public Sub ВыполнитьПоиск85(startPoint As Integer)
        Dim packet As Byte() = RePaColl.Loaded_Packet.CurrentPacket
        Dim pos As Integer = startPoint
        While pos < packet.Length
            Dim size As Integer = 0
            Select Case packet(pos)
                Case 85
                    ' The string is taken only if it ends before the packet's last byte.
                    If pos + 1 < packet.Length AndAlso pos + 2 + packet(pos + 1) < packet.Length Then
                        Dim n As Integer = packet(pos + 1)
                        VirTable.Rows(pos + 1).Item(4) = $"Длина = {n}"
                        For x = pos + 2 To pos + 1 + n
                            VirTable.Rows(x).Item(2) = "Char"
                        Next
                        VirTable.Rows(pos).Item(4) = $"Строка: {System.Text.Encoding.UTF8.GetString(packet, pos + 2, n)}"
                        size = n + 1
                    End If
                Case 73
                    ' The byte after the marker is taken as it is, the rest must be digits up to a
                    ' byte 10.
                    Dim numberEnd As Integer = pos + 2
                    While numberEnd < packet.Length AndAlso packet(numberEnd) <> 10 AndAlso Char.IsDigit(ChrW(packet(numberEnd)))
                        numberEnd += 1
                    End While
                    If numberEnd < packet.Length AndAlso packet(numberEnd) = 10 Then
                        For x = pos + 1 To numberEnd - 1
                            VirTable.Rows(x).Item(2) = "Char"
                        Next
                        VirTable.Rows(pos).Item(4) = $"Число: {System.Text.Encoding.ASCII.GetString(packet, pos + 1, numberEnd - pos - 1)}"
                        size = numberEnd - pos
                    End If
                Case 74 : size = ОтметитьЗначениеТега(pos, "Int32", 4)
                Case 75 : size = ОтметитьЗначениеТега(pos, "Byte", 1)
                Case 77 : size = ОтметитьЗначениеТега(pos, "Int16", 2)
            End Select
            pos += size + 1
        End While
    End Sub

    ''' <summary>
    ''' Marks the value of type label after the tag marker at pos; returns its size, or 0 if it does
    ''' not fit in the packet.
    ''' </summary>
    Private Function ОтметитьЗначениеТега(pos As Integer, label As String, size As Integer) As Integer
        If pos + size >= RePaColl.Loaded_Packet.CurrentPacket.Length Then Return 0
        VirTable.Rows(pos).Item(4) = $"Тег {label}"
        VirTable.Rows(pos + 1).Item(2) = label
        Return size
    End Function
#End Region

#Region "Фильтр по байтам"
    ''' <summary>
    ''' True when the byte filter is off or the packet holds the wanted bytes at Num_Position (a
    ''' byte number of the whole stored packet). Off the UI thread the filter copied for the map
    ''' painter is used.
    ''' </summary>
    Function PacketAllowedByBytesFilter(bytes() As Byte) As Boolean
        Dim wanted As Byte() = bytesFilter_For_BW
        Dim position As Integer = bytesPosition_For_BW
        If Not InvokeRequired Then
            wanted = ИскомыеБайты()
            position = CInt(Num_Position.Value)
        End If
        If wanted Is Nothing Then Return True
        If position + wanted.Length > bytes.Length Then Return False
        For i = 0 To wanted.Length - 1
            If bytes(position + i) <> wanted(i) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Num_Byte1…N of the byte filter, N by the chosen type (1, 2, 4 or 8); Nothing when the
    ''' filter is off.
    ''' </summary>
    Private Function ИскомыеБайты() As Byte()
        If Not CheckBox_BytesSearchOn.Checked Then Return Nothing
        Dim count As Integer = 8
        If RB_Byte.Checked Then
            count = 1
        ElseIf RB_Int16.Checked OrElse RB_UInt16.Checked Then
            count = 2
        ElseIf RB_Int32.Checked OrElse RB_UInt32.Checked OrElse RB_Single.Checked Then
            count = 4
        End If
        Dim fields As NumericUpDown() = {Num_Byte1, Num_Byte2, Num_Byte3, Num_Byte4, Num_Byte5, Num_Byte6, Num_Byte7, Num_Byte8}
        Return fields.Take(count).Select(Function(f) CByte(f.Value)).ToArray()
    End Function

    Sub SetInputValueToUInt64Value()
        Dim val As UInt64 = CULng(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromUInt64ToBytesArray(val)
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
        Num_Byte3.Value = arr(2)
        Num_Byte4.Value = arr(3)
        Num_Byte5.Value = arr(4)
        Num_Byte6.Value = arr(5)
        Num_Byte7.Value = arr(6)
        Num_Byte8.Value = arr(7)
    End Sub
#End Region

#Region "Фильтр по игрокам"
    ''' <summary>
    ''' The packet numbers the player filter keeps, by the chosen radio button.
    ''' </summary>
    Function ПакетыФильтраИгроков() As List(Of Integer)
        Dim PacketsList As New List(Of Integer)
        If RB_ReplayAuthor.Checked Then
            PacketsList.AddRange(RePaColl.PacketsLists_ByGamers(RePaColl.AuthorId))
        ElseIf RB_SuperID.Checked Then
            PacketsList.AddRange(RePaColl.PacketsLists_ByGamers(RePaColl.SuperID))
        ElseIf RB_AnyGamer.Checked Then
            PacketsList.AddRange(RePaColl.PacketsList_GamersOnly)
        ElseIf RB_ExcludeGamers.Checked Then
            PacketsList.AddRange(RePaColl.PacketsList_NotGamers)
        ElseIf RB_ThisGamer.Checked Then
            PacketsList.AddRange(RePaColl.PacketsLists_ByGamers(RePaColl.Gamers_ComboBox(ComboBox_Gamer.Text)))
        End If
        Return PacketsList
    End Function
#End Region

#Region "Поиск"
    Private Sub Button_ShowPacketsStructure_Click(sender As Object, e As EventArgs) Handles Button_ShowPacketsStructure.Click
        Frm_DEV_PacketCharsViewer.RichTextBox1.Text = String.Join(vbNewLine, СоздатьАналитикуСтруктурыПакетов())
        Frm_DEV_PacketCharsViewer.Text = "Структура пакетов"
        Frm_DEV_PacketCharsViewer.Show()
    End Sub

    ''' <summary>
    ''' Loads the packet of the battle second of the first kill: the shortest life among the vehicles
    ''' that have a killer in the battle results.
    ''' </summary>
    Private Sub Button_FirstKill_Click(sender As Object, e As EventArgs) Handles Button_FirstKill.Click
        Dim firstKill As Integer = -1
        For Each gamer As Cls_WR_Gamer In ThisReplay.Arena.Gamers.Values
            For Each vehicle As Cls_WR_GamerVehicle In gamer.Vehicles.Values
                ' Killer ids shorter than two characters name no killer, as in ЗаписатьУбийц.
                If Len(vehicle.Получить_УничтожившийИгрок()) < 2 Then Continue For
                Dim lifeTime As Integer = vehicle.Получить_ПродолжительностьЖизниВБою()
                If firstKill = -1 OrElse lifeTime < firstKill Then firstKill = lifeTime
            Next
        Next
        Dim num As Integer = If(firstKill = -1, -1, ПолучитьНомерПакетаПоСекунде(firstKill))
        If num = -1 Then
            MsgBox(сообщение_пакетовНет, MsgBoxStyle.Information)
            Exit Sub
        End If
        ЗагрузитьИОтрисоватьПакет(num)
    End Sub
#End Region

#Region "Форма"
    ''' <summary>
    ''' Lays the window out: the map at the left, Panel2 after it, the byte table widened to its
    ''' columns (at least panel1_min_width) and the interpret buttons at the right.
    ''' </summary>
    Public Sub УстановитьНачальныйРазмерПоложениеФормы()
        Dim mapWidth As Integer = КартаПакетов.MapWidth()
        ' Panel2 was panel2_width wide in the designer; its width now tells how much the window
        ' scaled its controls to the font. The panels scale with them, the map keeps its pixels.
        Dim scale As Single = Math.Max(1.0F, CSng(Panel2.Width / panel2_width))
        Dim panelWidth As Integer = CInt(panel2_width * scale)
        Dim dgvWidth As Integer = CInt(panel1_min_width * scale)
        If DGV.Columns.Count > 0 Then
            Dim columnsWidth As Integer = DGV.RowHeadersWidth + SystemInformation.VerticalScrollBarWidth + 4
            For Each column As DataGridViewColumn In DGV.Columns
                columnsWidth += column.Width
            Next
            dgvWidth = Math.Max(dgvWidth, columnsWidth)
        End If
        Dim dgvLeft As Integer = mapWidth + 1 + panelWidth + 6
        ClientSize = New Size(dgvLeft + dgvWidth + 4 + GroupBox3.Width + 3, ClientSize.Height)
        ' The minimum size may have made the window wider than asked: the table takes the rest.
        dgvWidth = ClientSize.Width - dgvLeft - 4 - GroupBox3.Width - 3
        PictureBox_PacketsMap.SetBounds(0, 0, mapWidth, NeighboringPackets.Length)
        Panel2.SetBounds(mapWidth + 1, 0, panelWidth, ClientSize.Height)
        DGV.SetBounds(dgvLeft, 0, dgvWidth, ClientSize.Height)
        GroupBox3.Left = DGV.Right + 4
        GroupBox4.Left = DGV.Right + 4
    End Sub

    Private Sub Button_АвтоРазмер_Click(sender As Object, e As EventArgs) Handles Button_АвтоРазмер.Click
        УстановитьНачальныйРазмерПоложениеФормы()
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        TopMost = CheckBox1.Checked
    End Sub

    ''' <summary>
    ''' Stops the map painting (a running painter drops its pictures) and closes the chars viewer.
    ''' </summary>
    Private Sub Frm_DEV_PacketsAnalyzer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ФормаЗакрывается = True
        Timer_MapPainter.Stop()
        If Frm_DEV_PacketCharsViewer.Visible Then Frm_DEV_PacketCharsViewer.Close()
    End Sub
#End Region

#Region "Карта пакетов"
    ''' <summary>
    ''' The map is redrawn by Timer_MapPainter.
    ''' </summary>
    Public Sub ПоказатьКартуПакетов()
        NeedRepaintMap = True
    End Sub

    ''' <summary>
    ''' Starts the painter when the map is asked for or the filters differ from the drawn ones, and
    ''' shows the layers the painter has finished.
    ''' </summary>
    Private Sub Timer_MapPainter_Tick(sender As Object, e As EventArgs) Handles Timer_MapPainter.Tick
        If RePaColl.AllPacketsCount = 0 Then Exit Sub
        If Not BW_MapPainter.IsBusy Then
            Dim wanted As Byte() = ИскомыеБайты()
            ' The player lists are used once the indexing has filled them.
            Dim gamersOn As Boolean = CheckBox_GamerSearchOn.Checked AndAlso Not IndexingIsNeed AndAlso Not (RB_ThisGamer.Checked AndAlso ComboBox_Gamer.Text = "")
            Dim filter As String = $"{ComboBox_Type.Text}|{ComboBox_Len.Text}|{Num_Position.Value}|" &
                If(wanted Is Nothing, "", String.Join(".", wanted)) & "|" &
                If(gamersOn, $"{RB_ReplayAuthor.Checked}{RB_SuperID.Checked}{RB_AnyGamer.Checked}{RB_ExcludeGamers.Checked}{ComboBox_Gamer.Text}", "")
            If NeedRepaintMap OrElse filter <> ФильтрНарисованнойКарты Then
                NeedRepaintMap = False
                ФильтрНарисованнойКарты = filter
                comboBox_Type_For_BW = ComboBox_Type.Text
                comboBox_Len_For_BW = ComboBox_Len.Text
                bytesFilter_For_BW = wanted
                bytesPosition_For_BW = CInt(Num_Position.Value)
                gamersList_For_BW = If(gamersOn, New HashSet(Of Integer)(ПакетыФильтраИгроков()), Nothing)
                Dim needBack As Boolean = Not КартаПакетов.ThisReplayOK(RePaColl.AllPacketsCount) OrElse Not КартаПакетов.BackMapIsDone()
                BW_MapPainter.RunWorkerAsync(needBack)
            End If
        End If
        ПоказатьГотовыеСлои()
    End Sub

    ''' <summary>
    ''' Draws, off the UI thread, the background layer (every packet in its type's colour) when
    ''' asked and the foreground layer (the packets the filters keep, in red; none without a
    ''' filter), and the first packet of every map row. Packets go left to right, then top down.
    ''' </summary>
    Private Sub BW_MapPainter_DoWork(sender As Object, e As DoWorkEventArgs) Handles BW_MapPainter.DoWork
        Dim count As Integer = RePaColl.AllPacketsCount
        Dim back As Bitmap = Nothing
        If CBool(e.Argument) Then
            Dim palette As Color() = {Color.LightSteelBlue, Color.Khaki, Color.LightGreen, Color.Plum, Color.LightSalmon, Color.PaleTurquoise,
                                      Color.Wheat, Color.Thistle, Color.DarkSeaGreen, Color.LightPink, Color.Tan, Color.LightSkyBlue}
            Dim brushes As SolidBrush() = palette.Select(Function(c) New SolidBrush(c)).ToArray()
            back = New Bitmap(КартаПакетов.MapWidth(), NeighboringPackets.Length)
            Using g As Graphics = Graphics.FromImage(back)
                g.Clear(Color.White)
                For i = 0 To count - 1
                    Dim packetType As Integer = BitConverter.ToInt32(RePaColl.MyPackets(i), 0)
                    If packetType = -1 Then packetType = 255
                    g.FillRectangle(brushes(packetType Mod brushes.Length), МестоПакетаНаКарте(i))
                Next
            End Using
            For Each brush In brushes
                brush.Dispose()
            Next
        End If

        Dim typeSelected As Integer = -2
        If comboBox_Type_For_BW <> "----" AndAlso comboBox_Type_For_BW <> "" Then typeSelected = Convert.ToInt32(comboBox_Type_For_BW)
        Dim lenSelected As Integer = -1
        If comboBox_Len_For_BW <> "----" AndAlso comboBox_Len_For_BW <> "" Then lenSelected = Convert.ToInt32(comboBox_Len_For_BW)
        Dim front As New Bitmap(КартаПакетов.MapWidth(), NeighboringPackets.Length)
        If typeSelected > -2 OrElse bytesFilter_For_BW IsNot Nothing OrElse gamersList_For_BW IsNot Nothing Then
            Using g As Graphics = Graphics.FromImage(front)
                For i = 0 To count - 1
                    If gamersList_For_BW IsNot Nothing AndAlso Not gamersList_For_BW.Contains(i) Then Continue For
                    If ЭтотПакетПодходит_NEW(RePaColl.MyPackets(i), typeSelected, lenSelected) Then g.FillRectangle(Brushes.Red, МестоПакетаНаКарте(i))
                Next
            End Using
        End If

        Dim perRow As Integer, rows As Integer
        РазметкаКарты(perRow, rows)
        Dim neighbors(NeighboringPackets.Length - 1) As Integer
        For y = 0 To neighbors.Length - 1
            ' The row drawn at pixel y: the last one whose top (row * height \ rows) is at or above y.
            Dim row As Integer = ((y + 1) * rows + neighbors.Length - 1) \ neighbors.Length - 1
            neighbors(y) = Math.Min(row * perRow, count - 1)
        Next
        e.Result = New Object() {back, front, neighbors}
    End Sub

    Private Sub BW_MapPainter_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BW_MapPainter.RunWorkerCompleted
        If ФормаЗакрывается Then Exit Sub
        Dim layers As Object() = e.Result
        If layers(0) IsNot Nothing Then КартаПакетов.AddBackMap(layers(0))
        КартаПакетов.AddFrontMap(layers(1))
        NeighboringPackets = layers(2)
        ПоказатьГотовыеСлои()
    End Sub

    Private Sub ПоказатьГотовыеСлои()
        If КартаПакетов.BackMapIsDone() AndAlso Not КартаПакетов.BackMapIsShowed() Then
            Dim old As Image = PictureBox_PacketsMap.BackgroundImage
            PictureBox_PacketsMap.BackgroundImage = КартаПакетов.GetBackMap()
            If old IsNot Nothing Then old.Dispose()
            Button_ViewMap.Visible = True
        End If
        If КартаПакетов.FrontMapIsDone() AndAlso Not КартаПакетов.FrontMapIsShowed() Then
            Dim old As Image = PictureBox_PacketsMap.Image
            PictureBox_PacketsMap.Image = КартаПакетов.GetFrontMap()
            If old IsNot Nothing Then old.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' perRow packets in a map row, so that all packets fit in the map's rows; rows: the rows used,
    ''' stretched over the map's height.
    ''' </summary>
    Private Sub РазметкаКарты(ByRef perRow As Integer, ByRef rows As Integer)
        Dim count As Integer = Math.Max(1, RePaColl.AllPacketsCount)
        perRow = CInt(Math.Ceiling(count / NeighboringPackets.Length))
        rows = CInt(Math.Ceiling(count / perRow))
    End Sub

    Private Function МестоПакетаНаКарте(num As Integer) As Rectangle
        Dim perRow As Integer, rows As Integer
        РазметкаКарты(perRow, rows)
        Dim width As Integer = КартаПакетов.MapWidth(), height As Integer = NeighboringPackets.Length
        Dim row As Integer = num \ perRow, col As Integer = num Mod perRow
        Dim x0 As Integer = col * width \ perRow, y0 As Integer = row * height \ rows
        Dim x1 As Integer = (col + 1) * width \ perRow, y1 As Integer = (row + 1) * height \ rows
        Return New Rectangle(x0, y0, Math.Max(1, x1 - x0), Math.Max(1, y1 - y0))
    End Function

    ''' <summary>
    ''' The packet drawn at point (x, y) of the map; -1 off the map or before it is drawn.
    ''' </summary>
    Private Function ПакетНаКарте(x As Integer, y As Integer) As Integer
        If Not КартаПакетов.BackMapIsDone() OrElse RePaColl.AllPacketsCount = 0 Then Return -1
        If x < 0 OrElse y < 0 OrElse x >= КартаПакетов.MapWidth() OrElse y >= NeighboringPackets.Length Then Return -1
        Dim perRow As Integer, rows As Integer
        РазметкаКарты(perRow, rows)
        Dim width As Integer = КартаПакетов.MapWidth()
        Dim col As Integer = ((x + 1) * perRow + width - 1) \ width - 1
        Return Math.Min(NeighboringPackets(y) + col, RePaColl.AllPacketsCount - 1)
    End Function

    Private Sub PictureBox_PacketsMap_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox_PacketsMap.MouseMove
        ПакетПодМышью = ПакетНаКарте(e.X, e.Y)
        ТочкаМыши = e.Location
        PictureBox_PacketsMap.Invalidate()
    End Sub

    Private Sub PictureBox_PacketsMap_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox_PacketsMap.MouseLeave
        ПакетПодМышью = -1
        PictureBox_PacketsMap.Invalidate()
    End Sub

    ''' <summary>
    ''' Loads the first packet the filters keep from the clicked one on.
    ''' </summary>
    Private Sub PictureBox_PacketsMap_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox_PacketsMap.MouseClick
        Dim num As Integer = ПакетНаКарте(e.X, e.Y)
        If num > -1 Then ЗагрузитьСледующийПакетСКарты(num - 1)
    End Sub

    ''' <summary>
    ''' Frames the loaded packet in blue and the packet under the mouse in black, with its number,
    ''' type-length and time.
    ''' </summary>
    Private Sub PictureBox_PacketsMap_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox_PacketsMap.Paint
        If Not КартаПакетов.BackMapIsDone() Then Exit Sub
        If RePaColl.Loaded_Packet.Numer > -1 Then
            Dim place As Rectangle = МестоПакетаНаКарте(RePaColl.Loaded_Packet.Numer)
            place.Inflate(2, 2)
            e.Graphics.DrawRectangle(Pens.Blue, place)
            e.Graphics.FillRectangle(Brushes.Blue, 0, place.Y, 5, place.Height)
        End If
        If ПакетПодМышью > -1 Then
            Dim place As Rectangle = МестоПакетаНаКарте(ПакетПодМышью)
            place.Inflate(1, 1)
            e.Graphics.DrawRectangle(Pens.Black, place)
            Dim info As OnePacketInfo = ПолучитьИнфоЗаданногоПакета(ПакетПодМышью)
            Dim text As String = $"№ {info.Num}   {info.Type}-{info.Len}   {info.Time} сек."
            Dim textSize As SizeF = e.Graphics.MeasureString(text, Font)
            Dim textPoint As New PointF(Math.Min(ТочкаМыши.X + 14, PictureBox_PacketsMap.Width - textSize.Width - 4), Math.Min(ТочкаМыши.Y + 14, PictureBox_PacketsMap.Height - textSize.Height - 4))
            e.Graphics.FillRectangle(Brushes.LightYellow, textPoint.X, textPoint.Y, textSize.Width, textSize.Height)
            e.Graphics.DrawString(text, Font, Brushes.Black, textPoint)
        End If
    End Sub

    ''' <summary>
    ''' Saves the map's layers and their combination as PNG files in the program's folder.
    ''' </summary>
    Private Sub Button_ViewMap_Click(sender As Object, e As EventArgs) Handles Button_ViewMap.Click
        КартаПакетов.SaveBackMapToHdd()
        КартаПакетов.SaveFrontMapToHdd()
        КартаПакетов.SaveCombineMapToHdd()
    End Sub
#End Region

End Class
