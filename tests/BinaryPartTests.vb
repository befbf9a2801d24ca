Imports System.IO
Imports System.Text
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Parameters
Imports Org.BouncyCastle.Utilities.Zlib
Imports source

''' <summary>
''' The replay's binary part as the main window reads it: the test writes a replay whose binary part
''' it builds as the format has it (packets → zlib → Blowfish with each block XORed with the plain
''' block before it), and ПрочитатьРеплей unpacks it through BinaryExtractor.dll in libs.
''' </summary>
Public Class BinaryPartTests

    ''' <summary>
    ''' The 16-byte Blowfish key used to encrypt. BinaryPartComesOutAsPutIn passes only if the
    ''' reading side decrypts with this same key.
    ''' </summary>
    Private Shared ReadOnly Ключ As Byte() = {&HDE, &H72, &HBE, &HA0, &HDE, &H4, &HBE, &HB1, &HDE, &HFE, &HBE, &HEF, &HDE, &HAD, &HBE, &HEF}

    ''' <summary>
    ''' The chat text sits inside coloured font tags. The test expects the speaker and the text to
    ''' be kept in the chat content and the #FFC697 colour to be dropped.
    ''' </summary>
    Private Const Сообщение As String = "<font color='#FFC697'>player_one (T-34)&nbsp;:&nbsp;</font><font color='#FFFFFF'>Привет, команда!</font>"

    ''' <summary>Int32, Single, Byte, text (UTF-8) and byte arrays, one after another.</summary>
    Friend Shared Function Байты(ParamArray части As Object()) As Byte()
        Using поток As New MemoryStream, запись As New BinaryWriter(поток)
            For Each часть In части
                If TypeOf часть Is String Then
                    запись.Write(Encoding.UTF8.GetBytes(часть))
                Else
                    запись.Write(часть)
                End If
            Next
            Return поток.ToArray()
        End Using
    End Function

    ''' <summary>A packet as Packets keeps it: type, time, payload.</summary>
    Private Shared Function Пакет(тип As Integer, содержимое As Byte()) As Byte()
        ' An 8-byte header (Int32 type, Single time 0) before the payload. ЗашифроватьПакеты
        ' subtracts those 8 bytes to get the length it writes.
        Return Байты(тип, 0.0F, содержимое)
    End Function

    Private Shared Function Тег(текст As String) As Byte()
        ' A tag is byte 85, then one byte holding the text's UTF-8 length, then the text, so a
        ' tag's text can be at most 255 bytes.
        Return Байты(CByte(85), CByte(Encoding.UTF8.GetByteCount(текст)), текст)
    End Function

    Private Shared Function Позиция(танк As Integer, разделитель As Integer, x As Single, y As Single, z As Single) As Byte()
        ' The payload is the tank id, a zero Int32, the separator, then x, y and z.
        Return Пакет(TypePacketID.CoordinalsAndTime, Байты(танк, 0, разделитель, x, y, z))
    End Function

    ''' <summary>
    ''' For 1001, the expected coordinates are "100|-51" and "120|-40": 100.4 and -50.6 round to the
    ''' same point as the next packet and appear once, y is left out, and the separator-1 packet at
    ''' 7,7,7 is absent. The version packet's payload is the length 13 followed by the version text.
    ''' </summary>
    Private Shared ReadOnly Пакеты As Byte()() = {
        Пакет(24, Байты(13, "1.20.0.0 #123")),
        Пакет(TypePacketID.ZeroPacket, Байты(New Byte(9) {}, Тег("opponents"), Тег("1"), Тег("Alpha"), Тег("2"), Тег("Beta"), CByte(0))),
        Позиция(1001, 0, 100.4F, 5.0F, -50.6F),
        Позиция(1002, 0, -200.0F, 0.0F, 300.0F),
        Позиция(1001, 0, 100.0F, 6.0F, -51.0F),
        Позиция(1001, 1, 7.0F, 7.0F, 7.0F),
        Позиция(1001, 0, 120.0F, 5.0F, -40.0F),
        Пакет(TypePacketID.ChatMessage, Байты(1001, Сообщение, CByte(0)))}

    ''' <summary>The encrypted binary part of these packets.</summary>
    Friend Shared Function ЗашифроватьПакеты(Optional список As Byte()() = Nothing) As Byte()
        ' Each packet goes into the stream with its payload length before it. For the version
        ' packet that length is 25 - 8 = 17.
        Dim поток As New List(Of Byte)
        For Each п In If(список, Пакеты)
            поток.AddRange(Байты(п.Length - 8))
            поток.AddRange(п)
        Next
        Dim сжатый As New MemoryStream
        Using zlib As New ZOutputStream(сжатый, JZlib.Z_DEFAULT_COMPRESSION)
            zlib.Write(поток.ToArray(), 0, поток.Count)
        End Using
        Dim открытый As Byte() = сжатый.ToArray()
        ' Pads with zero bytes to whole 8-byte blocks, for example 61 bytes to 64. ZlibStream
        ' reads nothing past the stream's end, so the padding is ignored on the way back.
        Array.Resize(открытый, ((открытый.Length + 7) \ 8) * 8)

        Dim шифр As New BlowfishEngine
        шифр.Init(True, New KeyParameter(Ключ))
        Dim закрытый(открытый.Length - 1) As Byte
        Dim блок(7) As Byte
        ' Each block is XORed with the previous plain block (the first with zeros) and then
        ' encrypted. Cls_Extractor undoes this by decrypting and XORing with the previous output
        ' block, which is that same plain block.
        For начало = 0 To открытый.Length - 8 Step 8
            For i = 0 To 7
                блок(i) = открытый(начало + i) Xor If(начало > 0, открытый(начало - 8 + i), CByte(0))
            Next
            шифр.ProcessBlock(блок, 0, закрытый, начало)
        Next
        Return закрытый
    End Function

    Private Shared Function ЗаписатьРеплей(имя As String, бинарнаяЧасть As Byte()) As String
        ' The two vehicles, 1001 and 1002, match the tank ids in the position packets, so their
        ' moves can be tied to players.
        Dim блок As String = "{""clientVersionFromXml"":""World of Tanks v.1.20.0.0 #123"",""playerName"":""player_one"",""playerID"":""5001""," &
            """mapName"":""01_karelia"",""mapDisplayName"":""Карелия"",""gameplayID"":""ctf"",""battleType"":1,""dateTime"":""01.01.2024 12:00:00""," &
            """serverName"":""RU1"",""regionCode"":""RU"",""vehicles"":{" &
            """1001"":{""name"":""player_one"",""team"":1,""vehicleType"":""ussr:R04_T-34"",""clanAbbrev"":""""}," &
            """1002"":{""name"":""player_two"",""team"":2,""vehicleType"":""germany:G04_PzVI_Tiger_I"",""clanAbbrev"":""""}}}"
        Return Записать(имя, {блок}, бинарнаяЧасть)
    End Function

    <Fact>
    Public Sub BinaryPartComesOutAsPutIn()
        ПрочитатьРеплей(ЗаписатьРеплей("binary_part.wotreplay", ЗашифроватьПакеты()), GlobalPref.ReadModes.ForUI)

        Dim часть = ThisReplay.BinaryPart
        For Each шаг In {"DecryptBinaryDataBlock", "DecodeFirstPacket", "ДекодироватьБинарнуюЧасть"}
            ' The test expects none of the three reading steps to be named in the errors text.
            Assert.DoesNotContain("""" & шаг & """", ThisReplay.GetErrorsText())
        Next
        Assert.True(часть.IsProcessed)
        Assert.Equal(Пакеты, часть.Packets.ToArray())
        Assert.Equal("1.20.0.0 #123", ThisReplay.ClientVersion.FromBinaryCleaned)
        Assert.Equal(Пакеты(1), часть.ZeroPacket)
        Assert.Equal({"opponents", "1", "Alpha", "2", "Beta"}, часть.ZeroPacketTags)
        Assert.Equal("Alpha", ThisReplay.RollResult.TeamsResult("1").ИмяКоманды)
        Assert.Equal({"100|-51", "120|-40"}, часть.MovingCoordinates("1001"))
        Assert.Equal({"-200|300"}, часть.MovingCoordinates("1002"))
        Assert.StartsWith("<!DOCTYPE html>", часть.ChatContent)
        Assert.Contains("player_one (T-34)", часть.ChatContent)
        Assert.Contains("Привет, команда!", часть.ChatContent)
        Assert.DoesNotContain("#FFC697", часть.ChatContent)
        Assert.Equal(512, ThisReplay.Arena.MapPrefs.СлойМаршрутовДляГлавнойФормы.Width)
    End Sub

    <Fact>
    Public Sub DamagedBinaryPartEndsInTheErrorsText()
        ' Flipping a middle byte spoils that block after decryption, and through the XOR chain the
        ' next block too. The inflate is then expected to fail, which gets reported under
        ' DecryptBinaryDataBlock.
        Dim данные = ЗашифроватьПакеты()
        данные(данные.Length \ 2) = данные(данные.Length \ 2) Xor CByte(&HFF)

        ПрочитатьРеплей(ЗаписатьРеплей("binary_part_damaged.wotreplay", данные), GlobalPref.ReadModes.ForUI)

        Assert.Contains("""DecryptBinaryDataBlock""", ThisReplay.GetErrorsText())
        Assert.False(ThisReplay.BinaryPart.IsProcessed)
        ' The replay's JSON block is still read, so both players are still there.
        Assert.Equal(2, ThisReplay.Arena.Gamers.Count)
    End Sub

End Class
