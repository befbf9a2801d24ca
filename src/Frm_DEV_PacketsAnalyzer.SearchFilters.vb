' Builds a text report of packet types and lengths, and drives the analyzer's two search filters:
' a per-gamer packet filter and a search for a typed numeric value. The gamer filter first needs
' an index. The check box asks for it, and KickStart_Indexing then starts a BackgroundWorker and a
' timer and blocks in a modal progress dialog. The worker fills RePaColl's per-gamer packet lists
' and updates IndexingProgressValue and IndexingStatus; the timer copies those into the dialog,
' and the completion handler closes the dialog and fills ComboBox_Gamer. The value search keeps
' Num_SearchValue and Num_Byte1–8 in step for the selected type, and the IsNotUserChangeValue flag
' stops each side's ValueChanged from feeding back into the other.
Partial Public Class Frm_DEV_PacketsAnalyzer
    Inherits Form

    ''' <summary>
    ''' Returns one string per report line: a header, then for each packet type a "Тип: N" line, one
    ''' line per recorded length with its count and, if known, a title, and a blank separator line.
    ''' </summary>
    Function СоздатьАналитикуСтруктурыПакетов() As List(Of String)

        Dim Report As New List(Of String)

        ' Keys are copied out and sorted so types appear in ascending order, whatever order the
        ' dictionary holds them in.
        Dim PacketTypesList As New List(Of Integer)
        For Each PacketType As Integer In RePaColl.PacketsTypeLenDict.Keys
            PacketTypesList.Add(PacketType)
        Next
        PacketTypesList.Sort()

        Report.Add("     Пакет   Кол-во     Описание")

        For Each PacketType As Integer In PacketTypesList
            Report.Add($"Тип: {PacketType}")
            Dim SubTypesList As New List(Of Integer)
            ' The inner dictionary maps each length seen for this type to its packet count; its
            ' keys are sorted the same way.
            For Each SubType As Integer In RePaColl.PacketsTypeLenDict(PacketType).Keys
                SubTypesList.Add(SubType)
            Next
            SubTypesList.Sort()
            For Each SubType As Integer In SubTypesList
                Dim NameInfo As String = $"{PacketType}-{SubType}"
                ' A name longer than 7 characters or a count longer than 6 gets no padding. Type 5,
                ' length 12, count 340 gives "     5-12   :  340   :".
                NameInfo &= Space(Math.Max(0, 7 - NameInfo.Count))
                ' The count is held as text so its character width can be measured for padding.
                Dim CountInfo As String = RePaColl.PacketsTypeLenDict(PacketType)(SubType)
                CountInfo &= Space(Math.Max(0, 6 - CountInfo.Count))
                Dim Info As String = $"     {NameInfo}:  {CountInfo}:"
                ' A title is added only when the library knows this type. A sample whose PacketLen
                ' equals this exact length wins; the first match ends the search.
                If RePaColl.PacketTypesLibrary.ContainsKey(PacketType) Then
                    Dim InfoTitle As String = ""
                    For Each SampleKey As String In RePaColl.PacketTypesLibrary(PacketType).Keys
                        Dim sample As Cls_PacketTypeSample = RePaColl.PacketTypesLibrary(PacketType)(SampleKey)
                        If sample.PacketLen = SubType Then
                            InfoTitle = $" - {sample.Title}"
                            Exit For
                        End If
                    Next
                    If InfoTitle.Count > 0 Then
                        Info &= InfoTitle
                    Else
                        ' With no exact-length sample, the first sample with PacketLen -1 serves
                        ' as a title for any length. If there is none, InfoTitle stays empty and
                        ' nothing is added.
                        For Each SampleKey As String In RePaColl.PacketTypesLibrary(PacketType).Keys
                            Dim sample As Cls_PacketTypeSample = RePaColl.PacketTypesLibrary(PacketType)(SampleKey)
                            If sample.PacketLen = -1 Then
                                InfoTitle = $" - {sample.Title}"
                                Exit For
                            End If
                        Next
                        Info &= InfoTitle
                    End If

                End If

                Report.Add(Info)

            Next

            ' The empty line separates one type's group from the next.
            Report.Add("")
        Next

        Return Report

    End Function

    ''' <summary>
    ''' Shows the advanced panel whenever the box is checked. If the index is not built yet, the
    ''' user is asked whether to build it first.
    ''' </summary>
    Private Sub CheckBox_GamerSearchOn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_GamerSearchOn.CheckedChanged
        Panel_AdvancedGamerSearch.Visible = CheckBox_GamerSearchOn.Checked
        If CheckBox_GamerSearchOn.Checked Then
            If IndexingIsNeed Then
                Dim Q As String = $"Для использования продвинутого фильтра игроков требуется выполнить индексацию пакетов, которая может продолжаться несколько минут (зависит от размера реплея и производительности компьютера).{vbCrLf}{vbCrLf}Выполнить индексацию?"
                If MsgBox(Q, vbYesNo) = vbYes Then
                    KickStart_Indexing()
                Else
                    ' Unchecking here raises this handler again with Checked False, which hides
                    ' the panel again.
                    CheckBox_GamerSearchOn.Checked = False
                End If
            End If
        End If
    End Sub

    Public Sub KickStart_Indexing()

        ' Progress is reset before the worker starts, because the worker only adds to
        ' IndexingProgressValue.
        IndexingProgressValue = 0
        IndexingProgressMax = RePaColl.AllPacketsCount
        IndexingStatus = "Операция 1 из 2"

        ' Clearing the cached status makes the first timer tick always write IndexingStatus to the
        ' label.
        IndexingStatusSetted = ""

        ' ProgressBar.Value throws if set above Maximum. Each indexing pass counts from 0 up to
        ' AllPacketsCount, so the bar stays in range.
        Frm_DEV_IndexingGamersStatus.ProgressBar1.Maximum = RePaColl.AllPacketsCount

        ' The worker and timer must start before ShowDialog, because ShowDialog does not return
        ' until RunWorkerCompleted closes the dialog.
        BW_IndexingGamers.RunWorkerAsync()
        Timer_IndexingGamers.Start()

        ' While the modal dialog runs its message loop, the timer ticks and the completion event
        ' are processed on the UI thread.
        Frm_DEV_IndexingGamersStatus.ShowDialog()

    End Sub

    Private Sub Timer_IndexingGamers_Tick(sender As Object, e As EventArgs) Handles Timer_IndexingGamers.Tick
        ' Reads counters that the worker thread updates. This tick only copies them into the
        ' dialog's controls.
        Frm_DEV_IndexingGamersStatus.ProgressBar1.Value = IndexingProgressValue

        ' Worked example: 1234 of 5000 packets gives 24.68. The string form of this number uses
        ' the current culture's decimal separator.
        Dim Prc As String = Math.Round(((IndexingProgressValue / IndexingProgressMax) * 100), 2)

        Dim PrcInfo As String = Prc
        ' Pads to two decimals with a comma separator: "5" becomes "5,00", "5,5" becomes "5,50",
        ' "12" becomes "12,00", "12,3" becomes "12,30". Values that already have two decimals, and
        ' "100", are left unchanged.
        If CDbl(Prc) < 10 Then
            Select Case Prc.Count
                Case 1 : PrcInfo &= ",00"
                Case 3 : PrcInfo &= "0"
            End Select
        Else
            Select Case Prc.Count
                Case 2 : PrcInfo &= ",00"
                Case 4 : PrcInfo &= "0"
            End Select
        End If


        Frm_DEV_IndexingGamersStatus.Label_Percents.Text = $"{PrcInfo}%"

        ' The status label is rewritten only when the worker has moved to a new phase.
        If Not IndexingStatusSetted = IndexingStatus Then
            Frm_DEV_IndexingGamersStatus.Label_Status.Text = IndexingStatus
            IndexingStatusSetted = IndexingStatus
        End If

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It writes only to RePaColl data and the progress fields;
    ''' ComboBox_Gamer is filled later, on the UI thread.
    ''' </summary>
    Sub ПроиндексироватьПакетыПоИгрокам()

        ' Earlier results are cleared so that indexing again does not duplicate entries. SuperID
        ' gets its own packet list next to the gamers'.
        RePaColl.PacketsLists_ByGamers.Clear()
        RePaColl.PacketsLists_ByGamers.Add(RePaColl.SuperID, New List(Of Integer))

        RePaColl.GamersIdsList.Clear()
        RePaColl.PacketsList_GamersOnly.Clear()
        RePaColl.PacketsList_SuperIdOnly.Clear()
        RePaColl.PacketsList_SuperIdAndGamers.Clear()

        RePaColl.Gamers_ComboBox.Clear()

        ' Convert.ToInt32 throws if the author's BattleId is not an integer string. If AuthorId
        ' equals SuperID, the Add below throws on the duplicate key.
        Dim AuthorBattleId As String = ThisReplay.Author.BattleId
        RePaColl.AuthorId = Convert.ToInt32(AuthorBattleId)
        RePaColl.PacketsLists_ByGamers.Add(RePaColl.AuthorId, New List(Of Integer))

        Dim tempArr() As Byte = BitConverter.GetBytes(RePaColl.AuthorId)

        Dim AuthorIdToFind As String = "."
        For Each bv As Byte In tempArr
            AuthorIdToFind &= bv & "."
        Next

        ' The SuperID pattern is kept separately so the scan can tell SuperID hits apart from
        ' gamer hits.
        tempArr = BitConverter.GetBytes(RePaColl.SuperID)
        Dim SuperIdToFind As String = "."
        For Each bv As Byte In tempArr
            SuperIdToFind &= bv & "."
        Next

        Dim IntsOfId As New List(Of Integer) From {RePaColl.SuperID, RePaColl.AuthorId}

        ' The author is skipped here because it already has a list. GamersIdsList therefore holds
        ' only the other players.
        For Each GamerBattleId As String In ThisReplay.Arena.Gamers.Keys
            If Not GamerBattleId = AuthorBattleId Then
                Dim Intd As Integer = Convert.ToInt32(GamerBattleId)
                RePaColl.GamersIdsList.Add(Intd)
                RePaColl.PacketsLists_ByGamers.Add(Intd, New List(Of Integer))
            End If
        Next
        IntsOfId.AddRange(RePaColl.GamersIdsList)

        For Each id As Integer In RePaColl.GamersIdsList
            Dim Info As String = ""

            Dim gamer As Cls_WR_Gamer = ThisReplay.Arena.Gamers(id)
            Dim name As String = gamer.Name
            ' In VB, comparing a String with = Nothing is also true for "". So the in-battle name
            ' is appended only when it is non-empty.
            If gamer.Name_fake = Nothing Then
            Else
                name &= $" (в бою {gamer.Name_fake})"
            End If

            Dim Comoponent_Sign As String = "противник"
            ' The label reads "союзник" when the gamer is on the author's team, and "противник"
            ' otherwise.
            If ThisReplay.Author.Team = gamer.Team Then Comoponent_Sign = "союзник"

            ' Only the first vehicle is described, so every gamer needs at least one entry in
            ' Vehicles.
            Dim Comoponent As String = $"на {gamer.Vehicles.Item(0).Prefs.ТипТехники} {gamer.Vehicles.Item(0).Prefs.УровеньМашины}   {gamer.Vehicles.Item(0).Prefs.МашинаКратко}"

            Info = $"{Comoponent_Sign}   {name}   {Comoponent}"

            RePaColl.Gamers_ComboBox.Add(Info, id)
        Next

        ' Maps each ID's byte pattern back to the ID. The pattern is the dotted decimal of
        ' BitConverter.GetBytes, for example ".232.3.0.0." for 1000 on a little-endian machine.
        ' Dictionary.Add throws if two IDs repeat.
        Dim DictOfIdFoundings As New Dictionary(Of String, Integer)
        For Each id As Integer In IntsOfId
            Dim arr() As Byte = BitConverter.GetBytes(id)
            Dim IdToFind As String = "."
            For Each bv As Byte In arr
                IdToFind &= bv & "."
            Next
            DictOfIdFoundings.Add(IdToFind, id)
        Next

        ' Pass one: each packet is searched for every ID, and a single packet can land in several
        ' per-ID lists.
        For Index As Integer = 0 To RePaColl.AllPacketsCount - 1 Step 1
            IndexingProgressValue += 1
            Dim arr() As Byte = RePaColl.MyPackets.Item(Index)
            ' The packet's bytes are written as "b.b.b." so a key with dots on both sides matches
            ' only whole bytes: ".1.2." matches in "7.1.2." but not in "7.21.2.".
            Dim PacketToCheck As String = ""
            For Each bv As Byte In arr
                PacketToCheck &= bv & "."
            Next
            For Each key In DictOfIdFoundings.Keys
                If PacketToCheck.Contains(key) Then
                    ' A SuperID hit does not make a packet a gamer packet. Any other ID, the
                    ' author's included, does, and the packet is added to GamersOnly at most once.
                    If key = SuperIdToFind Then
                    Else
                        If RePaColl.PacketsList_GamersOnly.Contains(Index) Then
                        Else
                            RePaColl.PacketsList_GamersOnly.Add(Index)
                        End If
                    End If
                    If RePaColl.PacketsList_SuperIdAndGamers.Contains(Index) Then
                    Else
                        RePaColl.PacketsList_SuperIdAndGamers.Add(Index)
                    End If
                    ' The packet index is recorded under every ID found in it, so one packet can
                    ' appear under several gamers.
                    RePaColl.PacketsLists_ByGamers(DictOfIdFoundings.Item(key)).Add(Index)
                End If
            Next
        Next

        ' Pass two restarts the bar from zero and relabels the phase.
        IndexingStatus = "Операция 2 из 2"
        IndexingProgressValue = 0

        For Index As Integer = 0 To RePaColl.AllPacketsCount - 1 Step 1
            IndexingProgressValue += 1
            ' NotGamers receives every packet with no gamer or author ID, including packets that
            ' only carry SuperID.
            If RePaColl.PacketsList_GamersOnly.Contains(Index) Then
            Else
                RePaColl.PacketsList_NotGamers.Add(Index)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Runs the indexing on the worker thread, away from the dialog's UI thread.
    ''' </summary>
    Private Sub BW_IndexingGamers_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BW_IndexingGamers.DoWork
        ПроиндексироватьПакетыПоИгрокам()
    End Sub

    Private Sub BW_IndexingGamers_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW_IndexingGamers.RunWorkerCompleted

        ' The timer is stopped before the dialog closes so that no tick writes to a closed form.
        ' Close also makes ShowDialog in KickStart_Indexing return.
        Timer_IndexingGamers.Stop()

        Frm_DEV_IndexingGamersStatus.Close()

        ' Marks the index as built so checking the gamer box again does not ask a second time.
        IndexingIsNeed = False

        ComboBox_Gamer.Items.Clear()

        Dim tempList As New List(Of String)
        For Each k As String In RePaColl.Gamers_ComboBox.Keys
            tempList.Add(k)
        Next
        ' Entries are sorted by their display text. Because each text starts with "противник" or
        ' "союзник", enemies are grouped before allies.
        tempList.Sort()
        For Each k As String In tempList
            ComboBox_Gamer.Items.Add(k)
        Next

    End Sub

    Private Sub ComboBox_Gamer_DropDown(sender As Object, e As EventArgs) Handles ComboBox_Gamer.DropDown
        ' Doubles the width while the list is open so the long gamer descriptions are readable.
        Dim sizi As Point = ComboBox_Gamer.Size
        sizi.X = sizi.X * 2
        ComboBox_Gamer.Size = sizi
    End Sub

    Private Sub ComboBox_Gamer_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox_Gamer.DropDownClosed
        ' Restores the width on close, which assumes the box's normal width equals its
        ' MinimumSize.
        ComboBox_Gamer.Size = ComboBox_Gamer.MinimumSize
    End Sub

    Private Sub RB_ThisGamer_CheckedChanged(sender As Object, e As EventArgs) Handles RB_ThisGamer.CheckedChanged
        ComboBox_Gamer.Enabled = RB_ThisGamer.Checked
        If RB_ThisGamer.Checked Then
            ' Picks the first gamer when nothing is selected. Setting SelectedIndex to 0 throws if
            ' the list is empty, so indexing must have filled it.
            If ComboBox_Gamer.SelectedIndex = -1 Then ComboBox_Gamer.SelectedIndex = 0
        End If
    End Sub

    Private Sub CheckBox_BytesSearchOn_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_BytesSearchOn.CheckedChanged
        Panel_BytesSearchOn.Visible = CheckBox_BytesSearchOn.Checked
        Num_Byte1.Visible = CheckBox_BytesSearchOn.Checked
        Label6.Visible = CheckBox_BytesSearchOn.Checked
        ' Refreshes the value limits and byte fields after the byte panel is shown or hidden.
        TypeSwitched()
        TypeSwitched()
    End Sub

    Sub ShowHint(min As String, max As String, showBytes As Integer)
        ' Shows the minimum over the maximum, digits grouped in threes. When the minimum is
        ' negative, two spaces pad the maximum line to match the "- " prefix, for example "- 32
        ' 768" over "  32 767".
        Dim InfoTexti As String = $"{РазрядитьЧислоПробелами(min)}{vbCrLf}{If(CDbl(min) < 0, "  ", "")}{РазрядитьЧислоПробелами(max)}"
        Label_Hint.Text = InfoTexti

        ' NumericUpDown limits are Decimal, so Single and Double ranges are clamped to Decimal's
        ' range.
        If CDbl(min) < Decimal.MinValue Then
            Num_SearchValue.Minimum = Decimal.MinValue
        Else
            Num_SearchValue.Minimum = CDec(min)
        End If
        If CDbl(max) > Decimal.MaxValue Then
            Num_SearchValue.Maximum = Decimal.MaxValue
        Else
            Num_SearchValue.Maximum = CDec(max)
        End If

        ' Enables only the byte fields the type occupies: 1 enables Byte1 only, 2 adds Byte2, 4
        ' adds Byte3–4, and 8 enables all eight.
        Num_Byte2.Enabled = showBytes > 1
        Num_Byte3.Enabled = showBytes > 2
        Num_Byte4.Enabled = showBytes > 2
        Num_Byte5.Enabled = showBytes > 4
        Num_Byte6.Enabled = showBytes > 4
        Num_Byte7.Enabled = showBytes > 4
        Num_Byte8.Enabled = showBytes > 4

    End Sub

    ''' <summary>
    ''' Groups a numeric string into threes from the right and moves any minus sign to the front as
    ''' "- ": "1234567" becomes "1 234 567", and "-32768" becomes "- 32 768".
    ''' </summary>
    Function РазрядитьЧислоПробелами(число As String) As String

        Dim Минус As String = ""
        If число.Contains("-") Then
            Минус = "- "
            число = Replace(число, "-", "")
        End If
        Dim value As String = число

        Dim info As String = ""

        Dim Index As Integer = value.Count - 1
        Dim JustIndex As Integer = 0
        For j As Integer = 0 To Index Step 1
            JustIndex += 1
            info = value.Chars(Index - j) & info
            ' The j < Index test stops a space from being added before the leftmost digit:
            ' "123456" becomes "123 456", not " 123 456".
            If JustIndex = 3 And j < Index Then
                info = " " & info
                JustIndex = 0
            End If
        Next

        Return Минус & info

    End Function

    ''' <summary>
    ''' CheckedChanged fires for both the radio button being cleared and the one being set.
    ''' TypeSwitched then runs twice, and both runs read only the final Checked states.
    ''' </summary>
    Private Sub RB_Byte_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Byte.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_Int16_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Int16.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_Int32_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Int32.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_Int64_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Int64.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_UInt16_CheckedChanged(sender As Object, e As EventArgs) Handles RB_UInt16.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_UInt32_CheckedChanged(sender As Object, e As EventArgs) Handles RB_UInt32.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_UInt64_CheckedChanged(sender As Object, e As EventArgs) Handles RB_UInt64.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_Single_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Single.CheckedChanged
        TypeSwitched()
    End Sub

    Private Sub RB_Double_CheckedChanged(sender As Object, e As EventArgs) Handles RB_Double.CheckedChanged
        TypeSwitched()
    End Sub

    ''' <summary>
    ''' Sets the search limits and enabled byte fields for the checked type, then rebuilds the value
    ''' from the current bytes. The flag stops these assignments from writing back into the bytes.
    ''' </summary>
    Sub TypeSwitched()

        IsNotUserChangeValue = True

        If RB_Byte.Checked Then
            Dim min As Byte = 0
            Dim max As Byte = 255
            ShowHint(min, max, 1)
            Num_SearchValue.Value = Num_Byte1.Value
        ElseIf RB_Int16.Checked Then
            Dim min As Int16 = -32768
            Dim max As Int16 = 32767
            ' ShowHint must come before the value is set: assigning a value outside Minimum or
            ' Maximum throws. For example, switching from Byte (0–255) to Int16 can produce a
            ' negative value.
            ShowHint(min, max, 2)
            SetInt16ValueToInputValue()
        ElseIf RB_Int32.Checked Then
            Dim min As Int32 = -2147483648
            Dim max As Int32 = 2147483647
            ShowHint(min, max, 4)
            SetInt32ValueToInputValue()
        ElseIf RB_Int64.Checked Then
            Dim min As Int64 = Int64.MinValue
            Dim max As Int64 = 9223372036854775807
            ShowHint(min, max, 8)
            SetInt64ValueToInputValue()
        ElseIf RB_UInt16.Checked Then
            Dim min As UInt16 = 0
            Dim max As UInt16 = 65535
            ShowHint(min, max, 2)
            SetUInt16ValueToInputValue()
        ElseIf RB_UInt32.Checked Then
            Dim min As UInt32 = 0
            Dim max As UInt32 = 4294967295
            ShowHint(min, max, 4)
            SetUInt32ValueToInputValue()
        ElseIf RB_UInt64.Checked Then
            Dim min As UInt64 = 0
            Dim max As UInt64 = UInt64.MaxValue
            ShowHint(min, max, 8)
            SetUInt64ValueToInputValue()
        ElseIf RB_Single.Checked Then
            ' For Single and Double only the limits change. The value and bytes are not converted
            ' for these two types.
            Dim min As Single = -3.4028235E+38
            Dim max As Single = 3.4028235E+38
            ShowHint(min, max, 4)
        ElseIf RB_Double.Checked Then
            Dim min As Double = -1.7976931348623157E+308
            Dim max As Double = 1.7976931348623157E+308
            ShowHint(min, max, 8)
        End If

        IsNotUserChangeValue = False

    End Sub

    ''' <summary>
    ''' Each byte field calls a handler that recomputes only the types that include that byte: Byte1
    ''' for all, Byte2 for 16-bit and wider, Byte3–4 for 32/64-bit, Byte5–8 for 64-bit.
    ''' </summary>
    Private Sub Num_Byte1_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte1.ValueChanged
        Bytes_1_Changed()
    End Sub

    Private Sub Num_Byte2_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte2.ValueChanged
        Bytes_2_Changed()
    End Sub

    Private Sub Num_Byte3_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte3.ValueChanged
        Bytes_1_4_Changed()
    End Sub

    Private Sub Num_Byte4_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte4.ValueChanged
        Bytes_1_4_Changed()
    End Sub

    Private Sub Num_Byte5_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte5.ValueChanged
        Bytes_1_8_Changed()
    End Sub

    Private Sub Num_Byte6_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte6.ValueChanged
        Bytes_1_8_Changed()
    End Sub

    Private Sub Num_Byte7_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte7.ValueChanged
        Bytes_1_8_Changed()
    End Sub

    Private Sub Num_Byte8_ValueChanged(sender As Object, e As EventArgs) Handles Num_Byte8.ValueChanged
        Bytes_1_8_Changed()
    End Sub

    ''' <summary>
    ''' Byte1 is part of every type, Byte included, so every integer type is recomputed here.
    ''' </summary>
    Sub Bytes_1_Changed()
        If IsNotUserChangeValue Then Exit Sub
        IsNotUserChangeValue = True

        If RB_Byte.Checked Then Num_SearchValue.Value = Num_Byte1.Value

        If RB_Int16.Checked Then SetInt16ValueToInputValue()
        If RB_Int32.Checked Then SetInt32ValueToInputValue()
        If RB_Int64.Checked Then SetInt64ValueToInputValue()

        If RB_UInt16.Checked Then SetUInt16ValueToInputValue()
        If RB_UInt32.Checked Then SetUInt32ValueToInputValue()
        If RB_UInt64.Checked Then SetUInt64ValueToInputValue()

        IsNotUserChangeValue = False
    End Sub

    ''' <summary>
    ''' Byte2 is unused by Byte, so only the 16-, 32- and 64-bit types are recomputed.
    ''' </summary>
    Sub Bytes_2_Changed()
        If IsNotUserChangeValue Then Exit Sub
        IsNotUserChangeValue = True

        If RB_Int16.Checked Then SetInt16ValueToInputValue()
        If RB_Int32.Checked Then SetInt32ValueToInputValue()
        If RB_Int64.Checked Then SetInt64ValueToInputValue()

        If RB_UInt16.Checked Then SetUInt16ValueToInputValue()
        If RB_UInt32.Checked Then SetUInt32ValueToInputValue()
        If RB_UInt64.Checked Then SetUInt64ValueToInputValue()

        IsNotUserChangeValue = False
    End Sub

    ''' <summary>
    ''' Byte3 and Byte4 matter only for the 32- and 64-bit types.
    ''' </summary>
    Sub Bytes_1_4_Changed()
        If IsNotUserChangeValue Then Exit Sub
        IsNotUserChangeValue = True

        If RB_Int32.Checked Then SetInt32ValueToInputValue()
        If RB_Int64.Checked Then SetInt64ValueToInputValue()

        If RB_UInt32.Checked Then SetUInt32ValueToInputValue()
        If RB_UInt64.Checked Then SetUInt64ValueToInputValue()

        IsNotUserChangeValue = False
    End Sub

    ''' <summary>
    ''' Bytes 5 to 8 matter only for the 64-bit types.
    ''' </summary>
    Sub Bytes_1_8_Changed()
        If IsNotUserChangeValue Then Exit Sub
        IsNotUserChangeValue = True

        If RB_Int64.Checked Then SetInt64ValueToInputValue()

        If RB_UInt64.Checked Then SetUInt64ValueToInputValue()

        IsNotUserChangeValue = False
    End Sub

    ''' <summary>
    ''' The Byte1..Byte2 fields fill the array in index order, and Cls_TypeBytesConverter decodes it
    ''' from position 0 into the search value.
    ''' </summary>
    Sub SetInt16ValueToInputValue()
        Dim arr(0 To 1) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As Int16 = converteri.FromPositionInBytesToInt16(arr, 0)
        ' The decoded value lies within the type's range, which ShowHint has already set as the
        ' control's limits.
        Num_SearchValue.Value = resulti
    End Sub

    Sub SetInt32ValueToInputValue()
        Dim arr(0 To 3) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        arr(2) = CByte(Num_Byte3.Value)
        arr(3) = CByte(Num_Byte4.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As Int32 = converteri.FromPositionInBytesToInt32(arr, 0)
        Num_SearchValue.Value = resulti
    End Sub

    Sub SetInt64ValueToInputValue()
        Dim arr(0 To 7) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        arr(2) = CByte(Num_Byte3.Value)
        arr(3) = CByte(Num_Byte4.Value)
        arr(4) = CByte(Num_Byte5.Value)
        arr(5) = CByte(Num_Byte6.Value)
        arr(6) = CByte(Num_Byte7.Value)
        arr(7) = CByte(Num_Byte8.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As Int64 = converteri.FromPositionInBytesToInt64(arr, 0)
        Num_SearchValue.Value = resulti
    End Sub

    Sub SetUInt16ValueToInputValue()
        Dim arr(0 To 1) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As UInt16 = converteri.FromPositionInBytesToUInt16(arr, 0)
        Num_SearchValue.Value = resulti
    End Sub

    Sub SetUInt32ValueToInputValue()
        Dim arr(0 To 3) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        arr(2) = CByte(Num_Byte3.Value)
        arr(3) = CByte(Num_Byte4.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As UInt32 = converteri.FromPositionInBytesToUInt32(arr, 0)
        Num_SearchValue.Value = resulti
    End Sub

    Sub SetUInt64ValueToInputValue()
        Dim arr(0 To 7) As Byte
        arr(0) = CByte(Num_Byte1.Value)
        arr(1) = CByte(Num_Byte2.Value)
        arr(2) = CByte(Num_Byte3.Value)
        arr(3) = CByte(Num_Byte4.Value)
        arr(4) = CByte(Num_Byte5.Value)
        arr(5) = CByte(Num_Byte6.Value)
        arr(6) = CByte(Num_Byte7.Value)
        arr(7) = CByte(Num_Byte8.Value)
        Dim converteri As New Cls_TypeBytesConverter
        Dim resulti As UInt64 = converteri.FromPositionInBytesToUInt64(arr, 0)
        Num_SearchValue.Value = resulti
    End Sub

    ''' <summary>
    ''' Reverse direction: a typed value is split back into the byte fields. The flag blocks the
    ''' bytes' own handlers from writing it back again.
    ''' </summary>
    Private Sub Num_SearchValue_ValueChanged(sender As Object, e As EventArgs) Handles Num_SearchValue.ValueChanged
        If IsNotUserChangeValue Then Exit Sub
        IsNotUserChangeValue = True

        If RB_Byte.Checked Then Num_Byte1.Value = Num_SearchValue.Value
        If RB_Int16.Checked Then SetInputValueToInt16Value()
        If RB_Int32.Checked Then SetInputValueToInt32Value()
        If RB_Int64.Checked Then SetInputValueToInt64Value()

        If RB_UInt16.Checked Then SetInputValueToUInt16Value()
        If RB_UInt32.Checked Then SetInputValueToUInt32Value()
        If RB_UInt64.Checked Then SetInputValueToUInt64Value()

        IsNotUserChangeValue = False
    End Sub

    ''' <summary>
    ''' Num_SearchValue's limits keep the value within Int16 range. CShort rounds any fractional
    ''' part to the nearest integer, with ties going to even.
    ''' </summary>
    Sub SetInputValueToInt16Value()
        Dim val As Int16 = CShort(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromInt16ToBytesArray(val)
        ' Each byte assignment raises that field's ValueChanged, which returns at once because the
        ' flag is set.
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
    End Sub

    Sub SetInputValueToInt32Value()
        Dim val As Int32 = CInt(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromInt32ToBytesArray(val)
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
        Num_Byte3.Value = arr(2)
        Num_Byte4.Value = arr(3)
    End Sub

    Sub SetInputValueToInt64Value()
        Dim val As Int64 = CLng(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromInt64ToBytesArray(val)
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
        Num_Byte3.Value = arr(2)
        Num_Byte4.Value = arr(3)
        Num_Byte5.Value = arr(4)
        Num_Byte6.Value = arr(5)
        Num_Byte7.Value = arr(6)
        Num_Byte8.Value = arr(7)
    End Sub

    Sub SetInputValueToUInt16Value()
        Dim val As UInt16 = CUShort(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromUInt16ToBytesArray(val)
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
    End Sub

    ''' <summary>
    ''' Splits the value into four bytes, which go into Byte1 through Byte4 in array order.
    ''' </summary>
    Sub SetInputValueToUInt32Value()
        Dim val As UInt32 = CUInt(Num_SearchValue.Value)

        Dim converteri As New Cls_TypeBytesConverter
        Dim arr() As Byte = converteri.FromUInt32ToBytesArray(val)
        Num_Byte1.Value = arr(0)
        Num_Byte2.Value = arr(1)
        Num_Byte3.Value = arr(2)
        Num_Byte4.Value = arr(3)
    End Sub

End Class
