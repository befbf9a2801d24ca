Imports System.Drawing
Imports System.Threading
Imports source

''' <summary>
''' The packets analyzer as the main window opens it in developer mode on a replay whose binary
''' part the test builds: packets → zlib → Blowfish, read back by ПрочитатьРеплей.
''' </summary>
Public Class PacketsAnalyzerTests
    Implements IDisposable

    ''' <summary>
    ''' The main window is the project's default form instance, shared with the other tests, and it
    ''' opens the analyzer as the default Frm_DEV_PacketsAnalyzer.
    ''' </summary>
    Private ReadOnly Главное As frm_UI_Main = source.My.MyProject.Forms.frm_UI_Main

    Private Shared Function Пакет(тип As Integer, время As Single, ParamArray части As Object()) As Byte()
        ' Packets are built by BinaryPartTests helpers: the parts become payload bytes and are
        ' then framed with the type and time.
        Return BinaryPartTests.Байты(тип, время, BinaryPartTests.Байты(части))
    End Function

    ''' <summary>Packets 0-8; the author (battle id 101) is in 2, 5 and 7.</summary>
    Private Shared ReadOnly Пакеты As Byte()() = {
        Пакет(24, 0.0F, 13UI, "1.20.0.0 #123"),
        Пакет(0, 0.0F, New Byte(9) {}, 28UI, CByte(6), "author", CByte(8), "20240101", CByte(85), CByte(9), "opponents", CByte(0)),
        Пакет(5, 1.0F, 101, 7, 1.5F),
        Пакет(10, 2.0F, 102, 0, 10.0F, 0.0F, 20.0F),
        Пакет(5, 2.5F, 201, 7, 2.5F),
        Пакет(35, 3.0F, 101, "Hello team", CByte(0)),
        Пакет(50, 4.0F, 8UI, 123456789012345UL),
        Пакет(5, 5.0F, 101, 7, 3.5F),
        Пакет(-1, 6.0F, New Byte(999) {})}

    ''' <summary>
    ''' The replay has only block 0 and a binary part made of the packets here; the analyzer always
    ''' opens on this same binary part.
    ''' </summary>
    Private Function Открыть() As Frm_DEV_PacketsAnalyzer
        Главное.Show()
        Главное.ОткрытьРеплей(Записать("analyzer.wotreplay", {Блок0()}, BinaryPartTests.ЗашифроватьПакеты(Пакеты)))
        Главное.Button_PacketsAnalyzer.Visible = True ' as the start switch /dev shows it
        Главное.Button_PacketsAnalyzer.PerformClick()
        ' One pass of the message loop lets the analyzer finish showing before the test reads it.
        Application.DoEvents()
        Return source.My.MyProject.Forms.Frm_DEV_PacketsAnalyzer
    End Function

    Private Shared Function Значение(окно As Frm_DEV_PacketsAnalyzer, байт As Integer) As String
        ' Each grid row is one byte of the current packet, and column 3 holds the value shown for
        ' that byte.
        Return окно.DGV.Rows(байт).Cells(3).Value.ToString()
    End Function

    Private Shared Sub Ждать(условие As Func(Of Boolean))
        ' The wait polls every 20 ms and gives up after 10 s without throwing, leaving the failure
        ' to the assertions.
        Dim срок = DateTime.Now.AddSeconds(10)
        While Not условие() AndAlso DateTime.Now < срок
            Application.DoEvents() : Thread.Sleep(20)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        source.My.MyProject.Forms.Frm_DEV_PacketCharsViewer.Close()
        ' Both windows are default instances; they are closed after each test so the next one
        ' opens them afresh.
        source.My.MyProject.Forms.Frm_DEV_PacketsAnalyzer.Close()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub OpensOnTheFirstPacketReadFromItsOwnBytes()
        Dim окно = Открыть()

        ' The type list is "----" then each distinct type once in rising order; the packet written
        ' with type -1 is listed as 255.
        Assert.Equal({"----", "0", "5", "10", "24", "35", "50", "255"}, окно.ComboBox_Type.Items.Cast(Of String)())
        Assert.Equal("Всего пакетов: 9", окно.Label_AboutPackets.Text)
        Assert.Equal("24-17 (25)", окно.Label_НомерПакета.Text)
        Assert.Equal(25, окно.DGV.Rows.Count)
        Assert.Equal("24", Значение(окно, 0))
        Assert.Equal("13", Значение(окно, 8))
        Assert.Equal("Клиент: 1.20.0.0 #123 (EU)", окно.Label_Client.Text)
        Assert.Contains("Версия клиента", окно.RTB_текущийПакет.Text)
    End Sub

    <Fact>
    Public Sub NextAndPreviousKeepToTheChosenType()
        Dim окно = Открыть()
        окно.ЗагрузитьСледующийПакет(5)
        ' Packet numbers count from 0, so "№ 2" is the third packet, the first of type 5.
        Assert.Equal("Пакет № 2 из 9", окно.GroupBox_CurrentPacket.Text)
        окно.ComboBox_Type.SelectedItem = "5"
        Assert.Equal("Всего таких пакетов: 3", окно.Label_AboutPackets.Text)

        окно.Button_beginAgain.PerformClick()
        ' With type 5 chosen, begin, next and previous go only through the type 5 packets 2, 4 and
        ' 7; next from 4 gives 7 and previous from 7 gives 4.
        Assert.Equal("Пакет № 2 из 9", окно.GroupBox_CurrentPacket.Text)
        окно.Button_LoadNext.PerformClick()
        окно.Button_LoadNext.PerformClick()
        Assert.Equal("Пакет № 7 из 9", окно.GroupBox_CurrentPacket.Text)
        окно.Button_LoadBefore.PerformClick()
        Assert.Equal("Пакет № 4 из 9", окно.GroupBox_CurrentPacket.Text)
        ' Packet 4 carries battle id 201, which is Противник, so the byte is described as that
        ' player's battle id.
        Assert.Equal("Игрок Противник (battleID)", окно.DGV.Rows(8).Cells(4).Value)
    End Sub

    <Fact>
    Public Sub PlayerFilterStartsAtTheFirstPacketOfThePlayer()
        Dim окно = Открыть()
        окно.KickStart_Indexing() ' what answering Yes to the indexing question does
        окно.CheckBox_GamerSearchOn.Checked = True

        окно.Button_beginAgain.PerformClick()
        ' The player filter starts on the author's first packet; his packets are 2, 5 and 7, so
        ' next goes from 2 to 5.
        Assert.Equal("Пакет № 2 из 9", окно.GroupBox_CurrentPacket.Text)
        окно.Button_LoadNext.PerformClick()
        Assert.Equal("Пакет № 5 из 9", окно.GroupBox_CurrentPacket.Text)

        окно.RB_ThisGamer.Checked = True
        окно.ComboBox_Gamer.SelectedItem = окно.ComboBox_Gamer.Items.Cast(Of String)().First(Function(т) т.Contains("Противник"))
        окно.Button_beginAgain.PerformClick()
        ' For Противник (battle id 201) the only packet is 4.
        Assert.Equal("Пакет № 4 из 9", окно.GroupBox_CurrentPacket.Text)
    End Sub

    <Fact>
    Public Sub ByteFilterFindsThePacketWithTheValueAtThePosition()
        Dim окно = Открыть()
        окно.CheckBox_BytesSearchOn.Checked = True
        окно.RB_UInt64.Checked = True
        окно.Num_Position.Value = 12
        окно.Num_SearchValue.Value = 123456789012345D
        ' The four bytes shown are the low four bytes of 123456789012345 in little-endian order:
        ' its low 32 bits are hex 860DDF79, that is 121, 223, 13 and 134.
        Assert.Equal({121D, 223D, 13D, 134D}, {окно.Num_Byte1.Value, окно.Num_Byte2.Value, окно.Num_Byte3.Value, окно.Num_Byte4.Value})

        окно.Button_beginAgain.PerformClick()
        ' Packet 6, type 50, holds that UInt64 at byte 12, after the 4-byte integer 8 at byte 8.
        Assert.Equal("Пакет № 6 из 9", окно.GroupBox_CurrentPacket.Text)
    End Sub

    <Fact>
    Public Sub BytesAreInterpretedAtTheirPosition()
        Dim окно = Открыть()
        окно.NumericUpDown1.Value = 4
        окно.Button_GoToSec.PerformClick()
        ' Going to second 4 loads packet 6, of type 50 with 12 payload bytes and 20 rows.
        Assert.Equal("50-12 (20)", окно.Label_НомерПакета.Text)

        окно.Button_InterpretBlanckAsUInt16.PerformClick()
        ' Read as UInt16, bytes 13 and 14 (223 and 13) give 13 × 256 + 223 = 3551.
        Assert.Equal("3551", Значение(окно, 13))
        окно.DGV.CurrentCell = окно.DGV.Rows(12).Cells(0)
        окно.Button_InterpretOneBlanckAsUInt64.PerformClick()
        ' Read as UInt64 from the selected row 12, the eight bytes give back the value written,
        ' while rows 8 and 4 keep their values.
        Assert.Equal("123456789012345", Значение(окно, 12))
        Assert.Equal("8", Значение(окно, 8))
        Assert.Equal("4", Значение(окно, 4))

        окно.NumericUpDown1.Value = 999 ' no packet so late: the packet stays
        окно.Button_GoToSec.PerformClick()
        Assert.Equal("50-12 (20)", окно.Label_НомерПакета.Text)
    End Sub

    <Fact>
    Public Sub ChatAndStructureAreShownInTheViewer()
        Dim окно = Открыть()
        окно.TabControl1.SelectedTab = окно.TabPage2
        окно.Button_Chat.PerformClick()
        ' The chat button shows the text of the type 35 packet in the chars viewer.
        Assert.Equal("Hello team", source.My.MyProject.Forms.Frm_DEV_PacketCharsViewer.RichTextBox1.Text)

        окно.Button_ShowPacketsStructure.PerformClick()
        Dim отчёт = source.My.MyProject.Forms.Frm_DEV_PacketCharsViewer.RichTextBox1.Text
        ' The structure report lists type, payload size and count: three type 5 packets of 12
        ' bytes each (two integers and a float), and one type 255 packet of 1000 bytes.
        Assert.Contains("     5-12   :  3     : - Машина игрока", отчёт)
        Assert.Contains("255-1000:  1     :", отчёт)
    End Sub

    <Fact>
    Public Sub MapMarksTheFilteredPacketsAndLoadsTheClickedOne()
        Dim окно = Открыть()
        окно.ComboBox_Type.SelectedItem = "35"
        ' Nine packets, one map row each: packet 5 takes rows 561-672.
        Dim передний = Function() TryCast(окно.PictureBox_PacketsMap.Image, Bitmap)
        Ждать(Function() передний() IsNot Nothing AndAlso передний().Width > 1 AndAlso передний().GetPixel(300, 600).A > 0)
        Assert.Equal(Color.Red.ToArgb(), передний().GetPixel(300, 600).ToArgb())
        Assert.Equal(0, передний().GetPixel(300, 400).A)
        Assert.NotNull(окно.PictureBox_PacketsMap.BackgroundImage)

        ' PictureBox has no public way to raise a click with coordinates, so the protected
        ' OnMouseClick is called by reflection.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(окно.PictureBox_PacketsMap, {New MouseEventArgs(MouseButtons.Left, 1, 300, 200, 0)})
        ' y 200 lies in packet 1's band, not a type 35 one; the test expects packet 5, the only
        ' type 35 packet, to be loaded.
        Assert.Equal("Пакет № 5 из 9", окно.GroupBox_CurrentPacket.Text)
    End Sub

End Class
