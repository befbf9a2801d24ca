Imports System.IO
Imports System.Text

Partial Module Mod_MyReplays

    ''' <summary>
    ''' The signature that opens every replay file: the bytes 12 32 34 11.
    ''' </summary>
    Private Const ПодписьРеплея As Integer = &H11343212

    ''' <summary>
    ''' Reads the replay file into a new ThisReplay, for the given GlobalPref.ReadModes mode: the
    ''' file's blocks, their JSON, the migration into the replay's parts and the enrichment steps in
    ''' the order their data needs. A failed step is written to ThisReplay's errors
    ''' (GetErrorsText) and no exception leaves this routine.
    ''' </summary>
    Public Sub ПрочитатьРеплей(путь As String, режимЧтения As String)
        ' Each call creates a new replay and a new object list, so nothing carries over from the
        ' previous file. Every step reads this module-level ThisReplay.
        ThisReplay = New Cls_WR__CurrentReplay
        ReplayObjects = New List(Of ДжейсонОбъект)
        ThisReplay.FileOnHdd.Adress = путь
        ThisReplay.FileOnHdd.FileName = Path.GetFileName(путь)
        ThisReplay.FileOnHdd.FilePath = Path.GetDirectoryName(путь)
        ThisReplay.FileOnHdd.ReadMode = режимЧтения
        ThisReplay.SetReplayFileExtention(путь)

        ' Reading the file, parsing the JSON and migrating gate everything after them. If any of
        ' these throws, its error is recorded and reading stops.
        If Not ВыполнитьШаг(NameOf(ПрочитатьФайлРеплея), Sub() ПрочитатьФайлРеплея(путь)) Then Exit Sub
        ' A file shorter than 8 bytes, or one with the wrong signature, is read without an
        ' exception but is reported here as not a replay.
        If Not ThisReplay.FileOnHdd.ThisIsReplay Then
            ThisReplay.AddError(NameOf(ПрочитатьФайлРеплея), "Файл не является реплеем: " & ThisReplay.FileOnHdd.FileName)
            Exit Sub
        End If
        If Not ВыполнитьШаг(NameOf(РазобратьJson), AddressOf РазобратьJson) Then Exit Sub
        If Not ВыполнитьШаг(NameOf(МигрироватьРеплей), AddressOf МигрироватьРеплей) Then Exit Sub

        ВыполнитьШаг(NameOf(Enrich_ServerPrefs), AddressOf Enrich_ServerPrefs)
        ВыполнитьШаг(NameOf(SetOneVehicleInfo), AddressOf ЗаписатьИнфоМашин)
        ВыполнитьШаг(NameOf(Enrich_StatisticsID), AddressOf Enrich_StatisticsID)
        ВыполнитьШаг(NameOf(Enrich_GameName), AddressOf Enrich_GameName)
        ВыполнитьШаг(NameOf(Enrich_RollDate), AddressOf Enrich_RollDate)
        ВыполнитьШаг(NameOf(Enrich_RollPrefs), AddressOf Enrich_RollPrefs)
        ВыполнитьШаг(NameOf(Enrich_RollPrefsSpecialForUI), AddressOf Enrich_RollPrefsSpecialForUI)
        ' For full replays, the old-client author result step runs before Enrich_GamersResult. The
        ' later steps run even when an earlier enrichment step fails.
        If ThisReplay.FileOnHdd.IsFullReplay Then
            ВыполнитьШаг(NameOf(Enrich_AuthorResultForOldClients), AddressOf Enrich_AuthorResultForOldClients)
        End If
        ВыполнитьШаг(NameOf(Enrich_GamersResult), AddressOf Enrich_GamersResult)
        If ThisReplay.FileOnHdd.IsFullReplay Then
            ВыполнитьШаг(NameOf(Enrich_ResultForOldClients), AddressOf Enrich_ResultForOldClients)
            ВыполнитьШаг(NameOf(Enrich_Killers), AddressOf Enrich_Killers)
            ВыполнитьШаг(NameOf(Enrich_TeamsResult), AddressOf Enrich_TeamsResult)
            ВыполнитьШаг(NameOf(Enrich_DeathReasons), AddressOf Enrich_DeathReasons)
            ВыполнитьШаг(NameOf(Enrich_RollResult), AddressOf Enrich_RollResult)
            ВыполнитьШаг(NameOf(Enrich_Achievments), AddressOf Enrich_Achievments)
            ВыполнитьШаг(NameOf(Enrich_AchievmentsOnRibbon), AddressOf Enrich_AchievmentsOnRibbon)
            ВыполнитьШаг(NameOf(Enrich_Badges), AddressOf Enrich_Badges)
            ВыполнитьШаг(NameOf(Enrich_Opponents), AddressOf Enrich_Opponents)
            ВыполнитьШаг(NameOf(Enrich_RangSchevron), AddressOf Enrich_RangSchevron)
            ВыполнитьШаг(NameOf(Enrich_SilverAndExp), AddressOf Enrich_SilverAndExp)
            ВыполнитьШаг(NameOf(Enrich_EconomicsPopUpPicture), AddressOf Enrich_EconomicsPopUpPicture)
        End If
        ВыполнитьШаг(NameOf(Enrich_MapPrefs), AddressOf Enrich_MapPrefs)
        ВыполнитьШаг(NameOf(Enrich_UI_Prefs), AddressOf Enrich_UI_Prefs)
        ' Because of AndAlso, decryption is attempted only when a binary part exists. Decoding
        ' runs only when decryption returned without an exception.
        If ThisReplay.BinaryPart.Exist() AndAlso ВыполнитьШаг(NameOf(DecryptBinaryDataBlock), AddressOf DecryptBinaryDataBlock) Then
            ВыполнитьШаг(NameOf(DecodeFirstPacket), AddressOf DecodeFirstPacket)
            ВыполнитьШаг(NameOf(ДекодироватьБинарнуюЧасть), AddressOf ДекодироватьБинарнуюЧасть)
        End If
        ВыполнитьШаг(NameOf(Enrich_Sorting), AddressOf Enrich_Sorting)
        If ThisReplay.FileOnHdd.IsFullReplay Then
            ВыполнитьШаг(NameOf(ПодробнаяТаблицаРезультатов_новый_UI), AddressOf ПодробнаяТаблицаРезультатов_новый_UI)
        End If
        ' File naming is computed only in manager mode.
        If режимЧтения = GlobalPref.ReadModes.ForManager Then ВыполнитьШаг(NameOf(Enrich_FileNaming), AddressOf Enrich_FileNaming)
        ВыполнитьШаг(NameOf(ЗаполнитьМиниРеплей), AddressOf ЗаполнитьМиниРеплей)
        ' The extension is corrected whenever migration has succeeded, even if some enrichment
        ' steps failed.
        ThisReplay.CorrectReplayFileExtention()
    End Sub

    ''' <summary>
    ''' Runs one step; its exception becomes an error of the replay under the step's name.
    ''' </summary>
    Private Function ВыполнитьШаг(имяШага As String, шаг As Action) As Boolean
        ' Any exception a step throws is caught. The inner exception's message is used when there
        ' is one, for example when a TargetInvocationException wraps the real error.
        Try
            шаг()
            Return True
        Catch ex As Exception
            ThisReplay.AddError(имяШага, If(ex.InnerException, ex).Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The file's layout: the signature, the number of JSON blocks, each block's length and UTF-8
    ''' text, then the binary part (two Int32 sizes and the encrypted data).
    ''' </summary>
    Private Sub ПрочитатьФайлРеплея(путь As String)
        ' The whole file is read into memory. Its date, length and CRC are recorded for every
        ' file, including files that turn out not to be replays.
        Dim байты As Byte() = File.ReadAllBytes(путь)
        Dim файл As Cls_WR_FileOnHdd = ThisReplay.FileOnHdd
        файл.FileDate = File.GetLastWriteTime(путь)
        файл.FileLen = байты.Length
        файл.FileCrc32 = Crc32(байты).ToString("x8")
        ' Fewer than 8 bytes cannot hold the signature and the block count, so this returns
        ' without setting ThisIsReplay.
        If байты.Length < 8 Then Exit Sub

        Using reader As New BinaryReader(New MemoryStream(байты))
            файл.ThisSign = reader.ReadInt32()
            If файл.ThisSign <> ПодписьРеплея Then Exit Sub
            файл.BlocksCounter = reader.ReadInt32()
            ' A block count of zero or less reads no blocks. A truncated length field throws
            ' EndOfStreamException, and a negative length throws too. Both become the step's
            ' error.
            For i = 1 To файл.BlocksCounter
                Dim длина As Integer = reader.ReadInt32()
                Dim текст As String = Encoding.UTF8.GetString(reader.ReadBytes(длина))
                файл.BlocksLen.Add(длина)
                файл.BlocksText.Add(текст)
                ' JsonStrings holds the block texts in file order, and РазобратьJson parses them
                ' in that order.
                ThisReplay.JsonStrings.Add(текст)
            Next
            файл.JsonPart = String.Join("", ThisReplay.JsonStrings)
            файл.ThisIsReplay = True
            файл.ЭтотФайл_Реплей = True
            файл.IsFullReplay = файл.BlocksCounter > 1
            файл.IsNotFullReplay = Not файл.IsFullReplay

            ' More than 8 bytes must remain after the blocks. The two Int32 sizes are skipped and
            ' everything after them is kept; for example, 20 bytes left leave 12 bytes of data.
            ' With 8 bytes or fewer, the binary part is marked as absent.
            If reader.BaseStream.Length - reader.BaseStream.Position > 8 Then
                reader.ReadInt32()
                reader.ReadInt32()
                ThisReplay.BinaryPart.SourceDataBlock = reader.ReadBytes(CInt(reader.BaseStream.Length - reader.BaseStream.Position))
            Else
                ThisReplay.BinaryPart.NotExist = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This is the standard reflected CRC-32 used by zip, with polynomial EDB88320 and an all-ones
    ''' start value and final inversion. The caller formats it as eight lowercase hex digits.
    ''' </summary>
    Private Function Crc32(байты As Byte()) As UInteger
        Dim crc As UInteger = &HFFFFFFFFUI
        For Each b As Byte In байты
            crc = crc Xor b
            For k = 1 To 8
                crc = If((crc And 1UI) = 1UI, (crc >> 1) Xor &HEDB88320UI, crc >> 1)
            Next
        Next
        Return Not crc
    End Function

    ''' <summary>
    ''' Parses each JSON block into ReplayObjects. A block that is an array (the results of a full
    ''' replay) gives one object for each of its elements.
    ''' </summary>
    Private Sub РазобратьJson()
        Dim парсер As New Cls_JsonParserNMS
        ' Array elements are added one by one, so the indexes that МигрироватьРеплей reads as 0, 1
        ' and 2 count parsed objects, not file blocks.
        For Each текст As String In ThisReplay.JsonStrings
            Dim объект As ДжейсонОбъект = парсер.ParseJsonString(текст)
            If объект.ПеречисленияОбъектов.ContainsKey("") Then
                ReplayObjects.AddRange(объект.ПеречисленияОбъектов("").Values)
            Else
                ReplayObjects.Add(объект)
            End If
        Next
    End Sub

End Module
