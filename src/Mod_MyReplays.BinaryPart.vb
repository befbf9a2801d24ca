Imports System.IO
Imports System.ComponentModel
Imports System.Text
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.Management

Partial Module Mod_MyReplays

    ''' <summary>
    ''' Decrypts a replay's binary block, splits it into packets and reads the client version, chat
    ''' bytes and vehicle coordinates from them. DecryptBinaryDataBlock must run first: it fills
    ''' UnzippedDataBlock and sets IsDecrypted, which DecodeFirstPacket checks, while
    ''' DecodeAllPackets fills Packets for AnalyzePackets_Productive. Chat bytes are stored as
    ''' apostrophe-joined decimal strings, which IntToString turns back into text with the keys and
    ''' letters arrays before СохранитьЧат builds an HTML page from them. НайтиКлиентыИгры and
    ''' ПодобратьКлиентыПодЭтотРеплей sort installed game clients into full and partial matches for
    ''' the replay's version.
    ''' </summary>
    Private ReadOnly decryptKey() As Byte = {&HDE, &H72, &HBE, &HA0, &HDE, &H4, &HBE, &HB1, &HDE, &HFE, &HBE, &HEF, &HDE, &HAD, &HBE, &HEF}
    ' The two-byte UTF-8 letters that IntToString meets: key "lead_next" (e.g. "208_144") and its letter ("А").
    Private letters() As String = (From первый In {194, 195, 197, 208, 209} From второй In Enumerable.Range(128, 64) Select Encoding.UTF8.GetString({CByte(первый), CByte(второй)})).ToArray()
    ''' <summary>
    ''' Built in the same order as letters, so keys(i) names letters(i). Five lead bytes times 64
    ''' second bytes gives 320 entries in each array.
    ''' </summary>
    Private keys() As String = (From первый In {194, 195, 197, 208, 209} From второй In Enumerable.Range(128, 64) Select первый & "_" & второй).ToArray()
    ''' <summary>
    ''' These two strings wrap the chat list, so ChatContent is a complete HTML page declared as
    ''' UTF-8.
    ''' </summary>
    Private ReadOnly началоЧата As String = "<!DOCTYPE html><html><head><meta charset=""utf-8""></head><body>"
    Private ReadOnly конецЧата As String = "</body></html>"

#Region "РАСПАКОВЫВАЕМ БИНАРНИК"

    ''' <summary>
    ''' The extractor type and its GetDecryptedData method are found by name through reflection. The
    ''' key and the source block are passed as the two arguments, and the returned byte array
    ''' becomes UnzippedDataBlock.
    ''' </summary>
    Private Sub DecryptBinaryDataBlock()
        ' The library check runs only while библиотекиНаМесте is False.
        If Not библиотекиНаМесте Then If НеВсеБиблиотекиНаМесте() Then Throw New ArgumentException("Some library not found!")

        Dim extractorDllPath = Path.Combine(GlobalPref.LibsPath, "BinaryExtractor.dll")
        Dim extractorAssembly As [Assembly] = Nothing
        Try
            extractorAssembly = [Assembly].LoadFrom(extractorDllPath)
        Catch ex As FileNotFoundException

        End Try
        Dim extractorClassType = extractorAssembly.GetType("BinaryExtractor.Cls_Extractor")
        Dim extractor = Activator.CreateInstance(extractorClassType)
        Dim DecryptedDataBlockMethod = extractorClassType.GetMethod("GetDecryptedData")
        Dim аргументы() As Object = {decryptKey, ThisReplay.BinaryPart.SourceDataBlock}
        ThisReplay.BinaryPart.UnzippedDataBlock = CType(DecryptedDataBlockMethod.Invoke(extractor, аргументы), Byte())

        ' A result shorter than 10 bytes counts as failure, so IsDecrypted stays False and
        ' DecodeFirstPacket then does nothing.
        If ThisReplay.BinaryPart.UnzippedDataBlock.Count < 10 Then
            Throw New ArgumentException("Binary not unzipped!")
        End If

        ThisReplay.BinaryPart.IsDecrypted = True

    End Sub
    ''' <summary>
    ''' Reads only the first packet and keeps its characters that are digits or punctuation,
    ''' dropping letters and spaces. For example, bytes spelling "v 1,20,0" give ".1.20.0" once
    ''' commas become dots.
    ''' </summary>
    Public Sub DecodeFirstPacket()
        If Not ThisReplay.BinaryPart.IsDecrypted Then Exit Sub

        Dim UnzippedDataBlockStream = New MemoryStream(ThisReplay.BinaryPart.UnzippedDataBlock)
        Dim binReader = New BinaryReader(UnzippedDataBlockStream)

        ' The stored length is 8 less than the bytes that follow it, so 8 is added to read the
        ' whole packet.
        Dim packet_size = binReader.ReadInt32 + 8
        Dim packet_data = binReader.ReadBytes(packet_size)

        Dim data_plain_digits = ""
        For Each sym In packet_data
            Dim c = ChrW(sym)
            If Char.IsDigit(c) Or Char.IsPunctuation(c) Then
                data_plain_digits = data_plain_digits & c
            End If

        Next

        ThisReplay.ClientVersion.FromBinary = Replace(data_plain_digits, ",", ".")

        binReader.Dispose()
        UnzippedDataBlockStream.Dispose()

    End Sub
    ''' <summary>
    ''' Each packet is read as a 4-byte length followed by length + 8 bytes and is stored without
    ''' its length field, so its type Int32 comes first.
    ''' </summary>
    Public Sub DecodeAllPackets()

        Dim UnzippedDataBlockStream = New MemoryStream(ThisReplay.BinaryPart.UnzippedDataBlock)
        Dim binReader = New BinaryReader(UnzippedDataBlockStream)

        Dim break_при = ThisReplay.BinaryPart.UnzippedDataBlock.Count

        ' The packet lengths must add up exactly to the block length, because the loop ends only
        ' when the position lands on that value.
        While binReader.BaseStream.Position <> break_при

            Dim lengt_Bytes = binReader.ReadInt32 + 8
            Dim packet_data = binReader.ReadBytes(lengt_Bytes)
            ThisReplay.BinaryPart.Packets.Add(packet_data)
            If binReader.BaseStream.Position = break_при Then
                binReader.Dispose()
                UnzippedDataBlockStream.Dispose()
                Exit While
            End If

        End While

    End Sub

    ''' <summary>
    ''' Each packet's first Int32 selects how the rest of it is read.
    ''' </summary>
    Public Sub AnalyzePackets_Productive()

        For Each pack In ThisReplay.BinaryPart.Packets

            Dim numVersion = ThisReplay.ClientVersion.LongDigits
            Dim aboveMarch2023 = False
            ' From this LongDigits value onward, coordinate packets carry one more Int32, and the
            ' second one is used as the separator.
            If numVersion >= 1200000000000000 Then
                aboveMarch2023 = True
            End If


            Dim packetReader As New BinaryReader(New MemoryStream(pack))
            Dim typePkt = packetReader.ReadInt32()

            Select Case typePkt
                Case TypePacketID.ZeroPacket
                    ThisReplay.BinaryPart.ZeroPacket = pack
                    Enrich_TeamOpponentNames()

                Case TypePacketID.ChatMessage_ForNew
                    ' ChatMessage_ForNew is read only below this version and ChatMessage only
                    ' above it, so a version exactly equal to it records no chat. One byte plus
                    ' the loop's pack.Count − 5 bytes make pack.Count − 4, which is everything
                    ' after the type field.
                    If numVersion < 9_1400_000_000_000 Then
                        Dim aaa As String = packetReader.ReadByte()
                        For i = 6 To pack.Count
                            aaa = aaa & "'" & packetReader.ReadByte()
                        Next
                        ThisReplay.BinaryPart.ChatHistory.Add(aaa)
                    End If

                Case TypePacketID.ChatMessage
                    If numVersion > 9_1400_000_000_000 Then
                        Dim aaa As String = packetReader.ReadByte()
                        For i = 6 To pack.Count
                            aaa = aaa & "'" & packetReader.ReadByte()
                        Next
                        ThisReplay.BinaryPart.ChatHistory.Add(aaa)
                    End If

                ' A float time, an Int32 tank ID and a separator come first. Coordinates follow
                ' only when the separator is 0.
                Case TypePacketID.CoordinalsAndTime
                    Dim playTime As Single = packetReader.ReadSingle
                    Dim tankID As Long = packetReader.ReadInt32
                    Dim separ As Long = packetReader.ReadInt32

                    If aboveMarch2023 Then separ = packetReader.ReadInt32

                    If separ = 0 Then
                        ' X and Z are rounded to whole units and Y is read but not kept. For
                        ' example, 123.6 and -45.2 give "124|-45".
                        Dim coordX = CSng(Math.Round(packetReader.ReadSingle, 0))
                        Dim coordY = packetReader.ReadSingle
                        Dim coordZ = CSng(Math.Round(packetReader.ReadSingle, 0))
                        Dim coord = coordX & "|" & coordZ

                        AddCoordinates(tankID, coord)
                    End If

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Creates the tank's list on its first coordinate and adds each rounded position once. The
    ''' list holds distinct positions in the order they were first seen.
    ''' </summary>
    Private Sub AddCoordinates(id As String, coord As String)
        If Not ThisReplay.BinaryPart.MovingCoordinates.ContainsKey(id) Then
            ThisReplay.BinaryPart.MovingCoordinates.Add(id, New List(Of String))
        End If

        If Not ThisReplay.BinaryPart.MovingCoordinates(id).Contains(coord) Then
            ThisReplay.BinaryPart.MovingCoordinates(id).Add(coord)
        End If
    End Sub

    ''' <summary>
    ''' Each raw chat string is decoded, then the text after each "&lt;font color=...&gt;" tag up to
    ''' "&lt;/font&gt;" is extracted. The first match becomes the &lt;dt&gt; line and the second the
    ''' bold &lt;dd&gt; line. Any further matches are ignored, and a message with no match adds an
    ''' empty entry.
    ''' </summary>
    Private Sub СохранитьЧат()
        If ThisReplay.BinaryPart.ChatHistory.Count > 0 Then
            For Each сообщ In ThisReplay.BinaryPart.ChatHistory
                Dim msg2 = IntToString(сообщ)

                Dim myMatches = New ArrayList
                Dim st2 = "<font color="
                Dim fin2 = "</font>"
                Dim mc_x As New Cls_SearchWithRegex
                myMatches.AddRange(mc_x.ПолучитьВсеСовпадения(msg2, st2, fin2, "[^>]*>(.*?)"))

                msg2 = ""
                If myMatches.Count > 0 Then
                    msg2 = msg2 & "<dt>" & myMatches(0) & "</dt><br />"
                End If
                If myMatches.Count > 1 Then
                    msg2 = msg2 & "<b><dd>" & myMatches(1) & "</b></dd>"
                End If

                ThisReplay.BinaryPart.ChatMessages.Add(msg2)

            Next
        End If

        ' The page is built only when at least one message exists, so ChatContent is otherwise
        ' left as it was.
        If ThisReplay.BinaryPart.ChatMessages.Count > 0 Then
            Dim sbЧата = New StringBuilder

            sbЧата.AppendLine(началоЧата & "<dl>")

            For Each строка In ThisReplay.BinaryPart.ChatMessages
                sbЧата.AppendLine("<p>" & строка & "</p>")
            Next

            sbЧата.AppendLine("</dl>" & конецЧата)
            ThisReplay.BinaryPart.ChatContent = sbЧата.ToString()

        End If
    End Sub

    ''' <summary>
    ''' Splits on apostrophes and converts each piece to Integer. A lead byte 194, 195, 197, 208 or
    ''' 209 is held and joined with the next value into a key. Any other value goes through ChrW,
    ''' except 0, which becomes the digit "0". For example, "72'105" gives "Hi", and "208'200" gives
    ''' the text "208_200" because 200 has no matching key.
    ''' </summary>
    Public Function IntToString(hex As String) As String

        Dim arrChar() As String = Strings.Split(hex, "'")

        ' The capacity is only an initial size hint, since the result is always shorter than the
        ' input.
        Dim ВозвращаемПоток As New Text.StringBuilder(hex.Length \ 2)
        Dim ПроверяемаяЦифра As Integer = 0
        For i = 0 To arrChar.Count - 1
            Dim букваЧисло As Integer = arrChar(i)
            If ПроверяемаяЦифра > 0 Then
                Dim остаток As String = ПроверяемаяЦифра & "_" & букваЧисло

                ПроверяемаяЦифра = 0
                ВозвращаемПоток.Append(КонвертироватьКириллицу(остаток))

            Else
                If букваЧисло = 208 Or букваЧисло = 209 Or букваЧисло = 194 Or букваЧисло = 195 Or букваЧисло = 197 Then

                    ПроверяемаяЦифра = букваЧисло
                Else
                    Dim буква As String = ChrW(букваЧисло)
                    If букваЧисло = 0 Then буква = "0"
                    ВозвращаемПоток.Append(буква)
                End If
            End If
        Next
        IntToString = ВозвращаемПоток.ToString
    End Function

    ''' <summary>
    ''' Looks the key up by linear search. An unknown pair is returned as its literal "lead_next"
    ''' text, so the output shows it rather than dropping it.
    ''' </summary>
    Public Function КонвертироватьКириллицу(key As String)
        Dim индексКлюча As Integer = Array.IndexOf(keys, key)
        If индексКлюча > -1 Then
            КонвертироватьКириллицу = letters(индексКлюча)
        Else

            КонвертироватьКириллицу = key
        End If

    End Function

#End Region

    ''' <summary>
    ''' The GlobalPref.РаботаСКлиентами2022 flag picks between two client-search classes. Only the
    ''' True branch matches clients to this replay here and recolours the Play button.
    ''' </summary>
    Public Sub НайтиКлиентыИгры()
        Select Case GlobalPref.РаботаСКлиентами2022
            Case False
                Dim новыйcls_ВоспроизвестиРеплей As New cls_ВоспроизвестиРеплей
                новыйcls_ВоспроизвестиРеплей.НайтиВсехКлиентов()
                новыйcls_ВоспроизвестиРеплей.НайтиКлиентаДляРеплея()
            Case True
                Dim ВоспроизвестиРеплей_2022 As New Cls_WorkWithClients
                ВоспроизвестиРеплей_2022.SearchAllMyClients()
                ПодобратьКлиентыПодЭтотРеплей()
                frm_UI_Main.РаскраситьКнопку_Play()
        End Select
    End Sub
    ''' <summary>
    ''' Both lists are cleared first and a client is considered only when its ClientMods equals the
    ''' replay's BasicNoBuild. An equal build number gives a full match, and anything else a partial
    ''' one.
    ''' </summary>
    Public Sub ПодобратьКлиентыПодЭтотРеплей()

        GlobalPref.FullMatchedClients.Clear()
        GlobalPref.PartialMatchedClients.Clear()
        For Each Клиент In GlobalPref.AllMyClientsKeys

            Dim ПКX_Xml As String = GlobalPref.AllMyClients(Клиент).ClientXml
            If ThisReplay.ClientVersion.BasicNoBuild = GlobalPref.AllMyClients(Клиент).ClientMods Then
                If ThisReplay.ClientVersion.OnlyBuildInt = GlobalPref.AllMyClients(Клиент).ClientOnlyBuildInt Then
                    GlobalPref.FullMatchedClients.Add(Клиент)
                Else
                    ' 101 is kept unless the specialities are equal and both builds are
                    ' non-negative, in which case the absolute build difference is used. For
                    ' example, builds 1500 and 1480 give 20.
                    Dim Разница As Integer = 101
                    If GlobalPref.AllMyClients(Клиент).ClientSpeciality = ThisReplay.ClientVersion.Speciality Then 'А ТERRY?
                        If GlobalPref.AllMyClients(Клиент).ClientOnlyBuildInt > -1 AndAlso ThisReplay.ClientVersion.OnlyBuildInt > -1 Then
                            Разница = GlobalPref.AllMyClients(Клиент).ClientOnlyBuildInt - ThisReplay.ClientVersion.OnlyBuildInt
                            If Разница < 0 Then Разница = Разница * -1
                        End If
                    End If
                    GlobalPref.PartialMatchedClients.Add(Клиент, Разница)
                End If

            End If

        Next

    End Sub

    ''' <summary>
    ''' Holds label strings as shared fields that are read without creating an instance.
    ''' </summary>
    Public Structure ТипСтроки
        Shared Строка As String = "Строка"
        Shared Число As String = "Число"
        Shared ЧислоСТочкой As String = "ЧислоСТочкой"
        Shared КомандаЗаписиВСловарь As String = "КомандаВСловарь"
        Shared КомандаЧтенияИзСловаря As String = "КомандаЧтенияИзСловаря"
        Shared Арена As String = "Арена"
        Shared Неизвестно As String = "Неизвестно"
    End Structure

    ''' <summary>
    ''' levels has one counter per level from 0 to 11, each starting at 0. low_level starts at 12,
    ''' one above the highest key, and top_level starts at 0, the lowest key.
    ''' </summary>
    Private Class LevelCounter
        Public Property levels As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer) From {
{11, 0},
{10, 0},
{09, 0},
{08, 0},
{07, 0},
{06, 0},
{05, 0},
{04, 0},
{03, 0},
{02, 0},
{01, 0},
{00, 0}
}
        Public Property top_level As Integer = 0
        Public Property low_level As Integer = 12
        Public Property battle_level As Integer = 0
        Public Property balance As String = ""

    End Class

End Module
