' Interprets the bytes of a loaded replay packet in a grid. It also places labels on known fields
' and lets the user jump to packets. Column 1 of the grid holds each row's byte, column 2 the
' chosen read type, column 3 the decoded value and column 4 a note. Bulk buttons feed a type key
' to ИнтерпретироватьНеизвестныеЗначения, which decodes every still-uncoloured row from row 8 on.
' Per-row buttons only write a type name into column 2 and hand off to ОбновитьПодкрасПакета. The
' label routines write into VirTable at fixed offsets, and some take their offsets from length
' bytes found in the packet itself.
Imports System.IO

Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits System.Windows.Forms.Form



#Region "ИНТЕРПРЕТАЦИЯ ЗНАЧЕНИЙ"
#Region "точка входа - интерпретация неизвестных значений"
    Public Sub ИнтерпретироватьНеизвестныеЗначения(tip As String)
        ' Nothing runs when НельзяПродолжить returns True; in that case the cursor is never
        ' changed, so it needs no restoring.
        If НельзяПродолжить() = True Then Exit Sub
        Me.Cursor = Cursors.AppStarting

        ' The viewer is closed first so that text from an earlier run never stays on screen beside
        ' a new interpretation.
        If Frm_DEV_PacketCharsViewer.Visible = True Then
            Frm_DEV_PacketCharsViewer.Close()
        End If

        ' Clearing DataSource before rebinding to VirTable makes the grid rebuild its rows and
        ' columns. Columns 0 to 4 must exist afterwards, because the next lines index them
        ' directly.
        DGV.DataSource = Nothing
        DGV.DataSource = VirTable
        DGV.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        DGV.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        ИнтерпретироватьПоМеткам()

        ' These two lists stay index-aligned: entry i of the chars list belongs to the row number
        ' at entry i of the other list.
        Dim СписокЗнаковASCII As New ArrayList
        Dim СписокНомеровСтрок As New ArrayList

        ' Rows 0–7 are never touched; they match the 8-byte header of Int32 type plus Single time
        ' read in ПолучитьИнфоЗаданногоПакета. Pink from a previous single pass is reset first, so
        ' only cells that end up white or pink are decoded. Any other colour is left alone.
        For y = 8 To DGV.Rows.Count - 1
            If DGV.Rows(y).Cells(3).Style.BackColor = Color.LightPink Then DGV.Rows(y).Cells(3).Style.BackColor = Color.White

            If DGV.Rows(y).Cells(3).Style.BackColor = Color.White Or DGV.Rows(y).Cells(3).Style.BackColor = Color.LightPink Then
                Select Case tip
                    Case "byte"
                        DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_Byte(y)
                    Case "int16"
                        ' Each multi-byte case decodes only when enough rows follow y, otherwise
                        ' it blanks the row. Int16 needs one more row, 32-bit types three, 64-bit
                        ' types seven. With 20 rows, int32 is decoded up to y = 16.
                        If y < DGV.Rows.Count - 1 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_Int16(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "uint16"
                        If y < DGV.Rows.Count - 1 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_UInt16(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "int32"
                        If y < DGV.Rows.Count - 3 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_Int32(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "uint32"
                        If y < DGV.Rows.Count - 3 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_UInt32(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "int64"
                        If y < DGV.Rows.Count - 7 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_Int64(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "uint64"
                        If y < DGV.Rows.Count - 7 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_UInt64(y) _
                        Else ЭтуСтрокуБелым(y)
                    Case "single"
                        Dim cfg As Single
                        ' Every candidate row gets its value and a colour. Pink marks results that
                        ' look like plausible small numbers. For example 12.5 turns pink, while
                        ' 1500 and 1E-20 stay white.
                        If y < DGV.Rows.Count - 3 Then
                            cfg = ИнтерпретироватьКак_Single(y)
                            DGV.Rows(y).Cells(3).Value = cfg
                            If cfg < 900 And cfg > -900 And InStr(Convert.ToString(cfg), "E") < 1 Then 'сингл может выйти такой мелкий, что конвертится в экспоненциальную форму, а такие числа мы красить не будем
                                DGV.Rows(y).Cells(3).Style.BackColor = Color.LightPink
                            Else
                                DGV.Rows(y).Cells(3).Style.BackColor = Color.White
                            End If
                        Else
                            ЭтуСтрокуБелым(y)
                        End If
                    Case "double"
                        If y < DGV.Rows.Count - 7 Then DGV.Rows(y).Cells(3).Value = ИнтерпретироватьКак_Double(y) _
                        Else ЭтуСтрокуБелым(y)
                    ' The "----" key only blanks each uncoloured row and writes no value.
                    Case "----"
                        ЭтуСтрокуБелым(y)
                    Case "char"
                        ' Unlike the numeric cases, char decoding writes through VirTable and may
                        ' recolour the row. It also collects each symbol for the viewer window.
                        Dim NewV As Char = ИнтерпретироватьЭтуСтрокуКак_Char(y)
                        If Not Char.IsLetterOrDigit(NewV) And Not Char.IsPunctuation(NewV) And Not Char.IsSymbol(NewV) Then NewV = " " 'если символ не символ
                        Dim символСОтступом = NewV.ToString
                        ' Worked example: for y = 150 the number entry "150 " is four characters
                        ' and the symbol plus three spaces is four as well; for y = 5 both are
                        ' two. This keeps each symbol under its row number.
                        Select Case y 'добавляем пробелов чтобы длины строк вычитываемых знаков в окошке выравнивались
                            Case Is > 99999 : символСОтступом += "      "
                            Case Is > 9999 : символСОтступом += "     "
                            Case Is > 999 : символСОтступом += "    "
                            Case Is > 99 : символСОтступом += "   "
                            Case Is > 9 : символСОтступом += "  "
                            Case Else : символСОтступом += " "
                        End Select
                        СписокЗнаковASCII.Add(символСОтступом)
                        СписокНомеровСтрок.Add(y)
                End Select
            End If
        Next

        ' The viewer shows two lines: the space-separated row numbers, then the padded symbols in
        ' the same order.
        If tip = "char" And CheckBox_ShowCharsForm.Checked = True Then 'показываем конкатенированные в строку расшифрованные символы
            Dim строкаНомеров As String = ""
            Dim строкаСимволов As String = ""
            For x = 0 To СписокЗнаковASCII.Count - 1
                строкаНомеров &= СписокНомеровСтрок(x) & " "
                строкаСимволов &= СписокЗнаковASCII(x)
            Next
            Frm_DEV_PacketCharsViewer.RichTextBox1.Text = строкаНомеров & vbNewLine & строкаСимволов
            Frm_DEV_PacketCharsViewer.Text = "Просмотр найденных символов"
            Frm_DEV_PacketCharsViewer.Show()
        End If

        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "кнопки 'ИНТЕРПРЕТИРОВАТЬ ВСЕ НЕИЗВЕСТНЫЕ КАК'"
    ''' <summary>
    ''' Each bulk button only passes a lowercase type key. The keys must match the Case labels in
    ''' ИнтерпретироватьНеизвестныеЗначения exactly, or the row is skipped.
    ''' </summary>
    Private Sub Button_InterpretBlanckAsNothing_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsNothing.Click
        ИнтерпретироватьНеизвестныеЗначения("----")
    End Sub
    Private Sub Button_InterpretBlanckAsString_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsChar.Click
        ИнтерпретироватьНеизвестныеЗначения("char")
    End Sub
    Private Sub Button_InterpretBlanckAsByte_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsByte.Click
        ИнтерпретироватьНеизвестныеЗначения("byte")
    End Sub
    Private Sub Button_InterpretBlanckAsInt16_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsInt16.Click
        ИнтерпретироватьНеизвестныеЗначения("int16")
    End Sub
    Private Sub Button_InterpretBlanckAsInt32_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsInt32.Click
        ИнтерпретироватьНеизвестныеЗначения("int32")
    End Sub
    Private Sub Button_InterpretBlanckAsInt64_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsInt64.Click
        ИнтерпретироватьНеизвестныеЗначения("int64")
    End Sub
    Private Sub Button_InterpretBlanckAsUInt16_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsUInt16.Click
        ИнтерпретироватьНеизвестныеЗначения("uint16")
    End Sub
    Private Sub Button_InterpretBlanckAsUInt32_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsUInt32.Click
        ИнтерпретироватьНеизвестныеЗначения("uint32")
    End Sub
    Private Sub Button_InterpretBlanckAsUInt64_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsUInt64.Click
        ИнтерпретироватьНеизвестныеЗначения("uint64")
    End Sub
    Private Sub Button_InterpretBlanckAsSingle_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsSingle.Click
        ИнтерпретироватьНеизвестныеЗначения("single")
    End Sub
    Private Sub Button_InterpretBlanckAsDouble_Click(sender As Object, e As EventArgs) Handles Button_InterpretBlanckAsDouble.Click
        ИнтерпретироватьНеизвестныеЗначения("double")
    End Sub
#End Region

#Region "интерпретация текущей строки"
    ''' <summary>
    ''' Gets the symbol by applying ChrW to the row's byte value, so bytes 0–255 become code points
    ''' U+0000–U+00FF. Unlike ИнтерпретироватьЭтуСтрокуКак_Char it stores the symbol only, with no
    ''' recolouring and no client-version collection.
    ''' </summary>
    Public Function ПолучитьИзЭтойСтроки_Char(x As Integer) As Char
        Dim cfg = ChrW(ИнтерпретироватьКак_Byte(x)) 'записываем символ в переменную
        VirTable.Rows(x).Item(3) = cfg.ToString 'пишем символ в таблицу
        Return cfg
    End Function
    ''' <summary>
    ''' Besides storing the symbol, each call on a packet of type 24 appends the symbol to
    ''' ВерсияКлиентаНабор while ВерсияКлиента is still empty. Calling it twice on the same row
    ''' therefore appends twice.
    ''' </summary>
    Public Function ИнтерпретироватьЭтуСтрокуКак_Char(x As Integer, Optional перекрасить As Boolean = False) As Char
        Dim cfg = ChrW(ИнтерпретироватьКак_Byte(x)) 'записываем символ в переменную
        VirTable.Rows(x).Item(3) = cfg.ToString 'пишем символ в таблицу
        If RePaColl.Loaded_Packet.Type = 24 AndAlso ВерсияКлиента = "" Then ВерсияКлиентаНабор += cfg.ToString
        ПерекраситьПослеИнтерпретации(x, перекрасить)
        Return cfg
    End Function
    ''' <summary>
    ''' The ИнтерпретироватьЭтуСтрокуКак_* subs share one pattern: store the decoded value in column
    ''' 3 of VirTable, then call ПерекраситьПослеИнтерпретации with the caller's flag.
    ''' </summary>
    Public Sub ИнтерпретироватьЭтуСтрокуКак_byte(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Byte(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_int16(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Int16(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_uint16(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_UInt16(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_int32(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Int32(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_uint32(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_UInt32(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_int64(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Int64(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_uint64(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_UInt64(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_single(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Single(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    Public Sub ИнтерпретироватьЭтуСтрокуКак_double(x As Integer, Optional перекрасить As Boolean = False)
        VirTable.Rows(x).Item(3) = ИнтерпретироватьКак_Double(x)
        ПерекраситьПослеИнтерпретации(x, перекрасить)
    End Sub
    ''' <summary>
    ''' Yellow value and interpreter-coloured type cells appear only when перекрасить is True.
    ''' Column 1 is reset to white on every call, whatever the flag.
    ''' </summary>
    Public Sub ПерекраситьПослеИнтерпретации(x As Integer, перекрасить As Boolean)
        If перекрасить Then
            DGV.Rows(x).Cells(3).Style.BackColor = Color.Yellow
            DGV.Rows(x).Cells(2).Style.BackColor = цветИнтерпретатора
        End If
        DGV.Rows(x).Cells(1).Style.BackColor = Color.White
    End Sub
#End Region

#Region "кнопки 'ИНТЕРПРЕТИРОВАТЬ ЭТОТ СИМВОЛ КАК'"
    ''' <summary>
    ''' Each per-row button writes a capitalised type name into column 2 of the current row. These
    ''' are different strings from the lowercase keys used by the bulk buttons. Decoding and
    ''' colouring are left to ОбновитьПодкрасПакета.
    ''' </summary>
    Private Sub Button_InterpretOneBlanckAsNothing_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsNothing.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "----"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsChar_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsChar.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Char"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsByte_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsByte.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Byte"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsInt16_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsInt16.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Int16"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsUInt16_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsUInt16.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "UInt16"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsInt32_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsInt32.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Int32"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsUInt32_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsUInt32.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "UInt32"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsInt64_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsInt64.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Int64"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsUInt64_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsUInt64.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "UInt64"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsSingle_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsSingle.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Single"
        ОбновитьПодкрасПакета()
    End Sub
    Private Sub Button_InterpretOneBlanckAsDouble_Click(sender As Object, e As EventArgs) Handles Button_InterpretOneBlanckAsDouble.Click
        If НельзяПродолжить() = True Then Exit Sub
        VirTable.Rows(DGV.CurrentRow.Index).Item(2) = "Double"
        ОбновитьПодкрасПакета()
    End Sub
#End Region

#End Region

#Region "ОТОБРАЗИТЬ ПАКЕТ ПО СЕКУНДЕ"
    Private Sub Button_GoToSec_Click(sender As Object, e As EventArgs) Handles Button_GoToSec.Click
        ' Convert.ToInt32 rounds the decimal spinner value to the nearest integer, with ties going
        ' to even, before the second is looked up. A result of -1 means no packet reached that
        ' second, and nothing is loaded.
        Dim cfg = Convert.ToInt32(NumericUpDown1.Value)
        Dim num = ПолучитьНомерПакетаПоСекунде(cfg)
        If num > -1 Then ЗагрузитьИОтрисоватьПакет(num)
    End Sub
    Private Sub Button_Chat_Click(sender As Object, e As EventArgs) Handles Button_Chat.Click
        ' Both filter combo boxes are set before ЗагрузитьСледующийПакет runs, so the values are
        ' in place when that call executes.
        Me.Cursor = Cursors.AppStarting
        ComboBox_Len.Text = "----"
        ComboBox_Type.Text = CStr(TypePacketID.ChatMessage)
        ЗагрузитьСледующийПакет()
        Me.Cursor = Cursors.Default
    End Sub
#End Region

#Region "ПОИСК ПОДХОДЯЩЕГО ПАКЕТА"
    ''' <summary>
    ''' A linear scan that returns the first packet whose time, less StartBattleCorrector, is at or
    ''' past the given second. Example: with a corrector of 30 and second 10, the first packet with
    ''' time ≥ 40 wins. Returns -1 when none qualifies.
    ''' </summary>
    Public Function ПолучитьНомерПакетаПоСекунде(секунда As Integer) As Integer
        Dim ЧислоПакетов = RePaColl.AllPacketsCount
        For x = 0 To ЧислоПакетов - 1
            Dim cfg = ПолучитьИнфоЗаданногоПакета(x)
            Dim Delta As Single = cfg.Time - RePaColl.StartBattleCorrector
            If Delta >= секунда Then Return x
        Next
        Return -1
    End Function
    Public Function ПолучитьИнфоЗаданногоПакета(номерПакета As Integer) As OnePacketInfo
        Dim cfg As OnePacketInfo = New OnePacketInfo
        cfg.Num = номерПакета
        cfg.Bytes = RePaColl.MyPackets(номерПакета)
        ' The reported length leaves out the 8 header bytes, so a 20-byte packet gets Len 12.
        cfg.Len = cfg.Bytes.Count - 8

        Dim ms As New MemoryStream(cfg.Bytes)
        Dim reader As New BinaryReader(ms)

        ' The header is read in order: Int32 type first, then Single time. A type of -1 is stored
        ' as 255.
        cfg.Type = reader.ReadInt32
        If cfg.Type = -1 Then cfg.Type = 255
        cfg.Time = reader.ReadSingle

        reader.Dispose()

        Return cfg
    End Function
#End Region

#Region "ПРОВЕРКА БАТЛ_ИД"
    Public Function ТакойБатлИдЕстьВ_JSON(battleID As String) As Boolean
        ' True only when the given battle ID is a key in the arena's Gamers dictionary.
        Return ThisReplay.Arena.Gamers.ContainsKey(battleID)
    End Function

    Public Sub ПоказатьСообщениеЧата()
        If RePaColl.Loaded_Packet.Type <> TypePacketID.ChatMessage Then Exit Sub
        Dim байтыЧата As String = ""
        Dim Chars As String
        ' Takes bytes from index 12 up to, but not including, the last byte, and joins their
        ' decimal values with apostrophes. For example, bytes 72 and 105 become "72'105".
        ' IntToString receives that string.
        For x = 12 To RePaColl.Loaded_Packet.CurrentPacket.Count - 2
            If байтыЧата <> "" Then байтыЧата &= "'"
            байтыЧата &= CStr(RePaColl.Loaded_Packet.CurrentPacket(x))
        Next
        Chars = IntToString(байтыЧата)
        Frm_DEV_PacketCharsViewer.RichTextBox1.Text = Chars
        Frm_DEV_PacketCharsViewer.Text = "Просмотр сообщения чата"
        Frm_DEV_PacketCharsViewer.Show()
    End Sub

    Public Sub НазватьКнопкиВставки()
        ' The type and the length less the 8 header bytes are converted to text. Each copy button
        ' is enabled only when its combo box does not already hold that text.
        Dim tip As String = RePaColl.Loaded_Packet.Type
        Dim lenth As String = RePaColl.Loaded_Packet.CurrentPacketLen - 8
        Button_TypeCopy.Text = $"+ {tip} --->"
        Button_TypeCopy.Enabled = ComboBox_Type.Text <> tip
        Button_LenCopy.Text = $"+ {lenth} --->"
        Button_LenCopy.Enabled = ComboBox_Len.Text <> lenth
    End Sub

    ''' <summary>
    ''' The row at pos holds the nick length in column 1, and the nick symbols follow in rows pos+1
    ''' through pos+length. The return value is the For counter after the loop, which is the first
    ''' row after the nick. Example: pos 22 and length 5 fill rows 23–27 and return 28. A length of
    ''' 0 returns pos+1.
    ''' </summary>
    Public Function НайтиНикИзЭтойПозиции(pos As Integer) As Integer
        Dim первыйСимвол As Integer = pos + 1
        Dim строкаНика As Integer = первыйСимвол + 1
        Dim строка As Integer
        Dim длинаНика As Integer = VirTable.Rows(pos).Item(1) 'получаем len
        Dim Ник As String = "" 'заготовка для ника
        VirTable.Rows(pos).Item(4) = "Длина ника = " & длинаНика
        VirTable.Rows(первыйСимвол).Item(4) = "автор реплея"
        ' Each nick row is marked as Char in column 2 before its symbol is read, so the row keeps
        ' that type for later redraws.
        For строка = первыйСимвол To pos + длинаНика 'тут получаем ник
            VirTable.Rows(строка).Item(2) = "Char" 'указываем как читаем - в тип char, а не дефолтный этот ваш uint64 или хз кто он, сингл, что ли
            Ник &= ПолучитьИзЭтойСтроки_Char(строка).ToString 'парсим символ
        Next
        ' Notes are written to fixed rows near the start: the length at pos, a caption at pos+1,
        ' and the whole nick at pos+2.
        VirTable.Rows(строкаНика).Item(4) = Ник
        Return строка
    End Function

    ''' <summary>
    ''' The byte counter is always marked at row 18. The nick offset then depends on the replay
    ''' version number: before the first threshold the nick starts at 18, otherwise at 22. Versions
    ''' above the last threshold also carry a length-prefixed battle ID right after the nick.
    ''' ВыполнитьПоиск85 then starts from the first row past whatever was parsed.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_0()
        ОтметитьСчётчикБайтовПакета(18)
        Dim startPoint As Integer = 22
        Dim RReplayVerionNum As Long = ThisReplay.ClientVersion.LongDigits
        Select Case True
            Case RReplayVerionNum < 91400000000000
                Dim NickEnd = НайтиНикИзЭтойПозиции(18)
                startPoint = NickEnd
            Case RReplayVerionNum < 1070000000000000
                Dim NickEnd = НайтиНикИзЭтойПозиции(22)
                startPoint = NickEnd
            Case RReplayVerionNum > 1070000000000000 'если реплей современный, то там в начале пакетов 0 ещё и ИД боя тоже зашит, его читать
                Dim NickEnd = НайтиНикИзЭтойПозиции(22)
                ' The row returned after the nick holds the ID length, and the ID symbols follow
                ' it in the same way as the nick.
                Dim длинаИД As Integer = VirTable.Rows(NickEnd).Item(1) 'получаем длину ИД
                Dim ИДечка As String = "" 'заготовка для ИД
                VirTable.Rows(NickEnd).Item(4) = $"Длина ID = {длинаИД}"
                VirTable.Rows(NickEnd + 1).Item(4) = "battleID"
                VirTable.Rows(NickEnd + 2).Item(4) = "автора реплея"
                For x = NickEnd + 1 To NickEnd + длинаИД 'тут получаем ИД
                    VirTable.Rows(x).Item(2) = "Char" 'указываем как читаем - в тип char, а не дефолтный этот ваш uint64 или хз кто он, сингл, что ли
                    ИДечка &= ПолучитьИзЭтойСтроки_Char(x).ToString 'парсим символ
                Next
                VirTable.Rows(NickEnd + 3).Item(4) = ИДечка
                ' Moves past the length byte and the ID symbols. Example: NickEnd 28 with ID
                ' length 10 reads rows 29–38, and startPoint becomes 39.
                NickEnd += длинаИД + 1
                startPoint = NickEnd
        End Select

        ВыполнитьПоиск85(startPoint)
    End Sub

    ''' <summary>
    ''' Does the same as the first block of РасставитьМеткиПоКодуПакета_5: it runs only for a single
    ''' player with more than 68 bytes in the packet.
    ''' </summary>
    Public Sub РасставитьМеткиПоКодуПакета_5_Backup()
        'метки по коду пакета - 5 - без учёта возможной подстановки примеси челиков из чата
        If RePaColl.Loaded_Packet.ИгрокиВПакете.Count = 1 And RePaColl.Loaded_Packet.CurrentPacket.Count > 68 Then
            VirTable.Rows(26).Item(2) = "Single" : VirTable.Rows(26).Item(4) = "X координата"
            VirTable.Rows(30).Item(2) = "Single" : VirTable.Rows(30).Item(4) = "Z координата"
            VirTable.Rows(34).Item(2) = "Single" : VirTable.Rows(34).Item(4) = "Y координата"
            VirTable.Rows(67).Item(4) = "Ник игрока"
            ' Rows from 67 onward are marked as Char until the first byte of 15 or less, which
            ' ends the nick.
            For x = 67 To RePaColl.Loaded_Packet.CurrentPacket.Count - 1
                If RePaColl.Loaded_Packet.CurrentPacket(x) > 15 Then
                    VirTable.Rows(x).Item(2) = "Char"
                Else
                    Exit For
                End If
            Next
        End If
    End Sub

    Public Sub РасставитьМеткиПоКодуПакета_5()
        'метки по коду пакета - 5 - без учёта возможной подстановки примеси челиков из чата
        If RePaColl.Loaded_Packet.ИгрокиВПакете.Count = 1 And RePaColl.Loaded_Packet.CurrentPacket.Count > 68 Then
            VirTable.Rows(26).Item(2) = "Single" : VirTable.Rows(26).Item(4) = "X координата"
            VirTable.Rows(30).Item(2) = "Single" : VirTable.Rows(30).Item(4) = "Z координата"
            VirTable.Rows(34).Item(2) = "Single" : VirTable.Rows(34).Item(4) = "Y координата"
            VirTable.Rows(67).Item(4) = "Ник игрока"
            For x = 67 To RePaColl.Loaded_Packet.CurrentPacket.Count - 1
                If RePaColl.Loaded_Packet.CurrentPacket(x) > 15 Then
                    VirTable.Rows(x).Item(2) = "Char"
                Else
                    Exit For
                End If
            Next
        End If

        ' The second block runs when the byte in row 12 reads "6". Column 1 is compared as text,
        ' so the stored value must render exactly as "6".
        If VirTable.Rows(12).Item(1) = "6" Then
            VirTable.Rows(26).Item(2) = "Single" : VirTable.Rows(26).Item(4) = "X координата"
            VirTable.Rows(30).Item(2) = "Single" : VirTable.Rows(30).Item(4) = "Z координата"
            VirTable.Rows(34).Item(2) = "Single" : VirTable.Rows(34).Item(4) = "Y координата"
            ' The factor is 180/π. Multiplying each stored Single by it gives the degree value
            ' written, rounded to two places, into the row after each field.
            Dim toDegree As Double = 57.29577951472
            VirTable.Rows(38).Item(2) = "Single" : VirTable.Rows(38).Item(4) = "Угол поворота корпуса (0 сверху)"
            VirTable.Rows(39).Item(4) = Math.Round(toDegree * ИнтерпретироватьКак_Single(38), 2)
            VirTable.Rows(42).Item(2) = "Single" : VirTable.Rows(42).Item(4) = "Угол наклона вперед (0 впереди)"
            VirTable.Rows(43).Item(4) = Math.Round(toDegree * ИнтерпретироватьКак_Single(42), 2)
            VirTable.Rows(46).Item(2) = "Single" : VirTable.Rows(46).Item(4) = "Угол наклона со лба (0 справа)"
            VirTable.Rows(47).Item(4) = Math.Round(toDegree * ИнтерпретироватьКак_Single(46), 2)

            Dim idPoint As Integer = 0
            ' Finds the first row in 65–90 whose byte is 32. The row after it holds the nick
            ' length, and idPoint stays 0 when no match exists, which skips all nick and vehicle
            ' marking.
            For x = 65 To 90
                If VirTable.Rows(x).Item(1) = "32" Then
                    idPoint = x + 1
                    Exit For
                End If
            Next
            If idPoint > 0 Then
                VirTable.Rows(idPoint).Item(4) = $"Символов: {VirTable.Rows(idPoint).Item(1)}"
                VirTable.Rows(idPoint + 1).Item(4) = "Ник игрока"
                Dim длинаНика As Integer = VirTable.Rows(idPoint).Item(1)
                ' конецНика is the last nick row. The UInt16 vehicle code is read one row further on, at
                ' конецНика+2, and its description is written at конецНика+3.
                Dim конецНика As Integer = idPoint + длинаНика
                ' The nick and the vehicle rows after it have to fit inside the packet before they are marked.
                If конецНика + 3 < RePaColl.Loaded_Packet.CurrentPacketLen Then
                    ' Example: idPoint 70 with length 6 gives nick rows 71–76, the vehicle code at
                    ' 78 and its description at 79. This needs 79 < CurrentPacketLen.
                    For x = idPoint + 1 To конецНика : VirTable.Rows(x).Item(2) = "Char" : Next
                    VirTable.Rows(конецНика + 2).Item(2) = "UInt16"
                    VirTable.Rows(конецНика + 2).Item(4) = "VehID"
                    Dim vehTypeCompDescr As UInt16 = ИнтерпретироватьКак_UInt16(конецНика + 2)

                    ' The vehicle code is first turned into a vehicle name, then into an
                    ' '@'-separated description for this client version. The sentinel string
                    ' compared below is the value treated as having no description.
                    Dim cls_WotValues As New Cls_GetWotData
                    Dim Shifr As New Cls_CompDescr
                    Dim ИмяТанка As String = Shifr.Получить_vehicleType_по_коду_typeCompDescr(vehTypeCompDescr)
                    Dim infoStr As String = cls_WotValues.ПолучитьСтрокуОписанийТанка(ИмяТанка, ThisReplay.ClientVersion.ForTankDescr)
                    ' A retry happens only when the name is known but has no description. One
                    ' specific name gets a fixed replacement, any other name gets the alternative
                    ' name from Shifr, and then the description is looked up again.
                    If ИмяТанка <> Shifr.Unknown Then
                        If infoStr = "страна@--@И@0@неизвестно@неизвестно" Then 'если танка нет - то или это бытий танк, или это нормальный танк, просто такая фигня версия
                            If ИмяТанка = "ussr-R139_IS_2_Sh" Then
                                ИмяТанка = "ussr-R139_IS_M"
                            Else
                                ИмяТанка = Shifr.Получить_компенсирующий_vehicleType_по_коду_typeCompDescr(vehTypeCompDescr)
                            End If
                            infoStr = cls_WotValues.ПолучитьСтрокуОписанийТанка(ИмяТанка, ThisReplay.ClientVersion.ForTankDescr)
                        End If
                    End If
                    If infoStr = "страна@--@И@0@неизвестно@неизвестно" Then
                        VirTable.Rows(конецНика + 3).Item(4) = "Unknown vehicle"
                    Else
                        ' The description needs at least six '@' fields. It is shown as field 5,
                        ' then fields 1 and 3 joined, then field 0 in parentheses.
                        Dim поля = Split(infoStr, "@")
                        Dim описаниеМашины As String = $"{поля(5)} ({поля(1)}{поля(3)} {поля(0)})"
                        VirTable.Rows(конецНика + 3).Item(4) = описаниеМашины
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks a 4-byte UInt32 field. The caption is split across the field's first three rows, so
    ''' the label lines up with the bytes it describes. Row Line+2 must exist.
    ''' </summary>
    Public Sub ОтметитьСчётчикБайтовПакета(Line As Integer)
        VirTable.Rows(Line).Item(2) = "UInt32"
        VirTable.Rows(Line).Item(4) = "Кол-во байт"
        VirTable.Rows(Line + 1).Item(4) = "до конца"
        VirTable.Rows(Line + 2).Item(4) = "пакета"
    End Sub
    ''' <summary>
    ''' Uses the same three-row labelling as ОтметитьСчётчикБайтовПакета, here for the subtype
    ''' field.
    ''' </summary>
    Public Sub ОтметитьПодтипПакета(Line As Integer)
        VirTable.Rows(Line).Item(2) = "UInt32"
        VirTable.Rows(Line).Item(4) = "Подтип пакета"
        VirTable.Rows(Line + 1).Item(4) = "от него зависит"
        VirTable.Rows(Line + 2).Item(4) = "структура пакета"
    End Sub
#End Region

End Class
