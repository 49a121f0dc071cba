' Holds the channel-list editor's handlers for changing the record size, selecting, searching,
' deleting, modifying and sorting channels. Every handler works on the shared Channel array, which
' is indexed from 1, and on the Header counts, and each one keeps Header.m_FileLength equal to the
' header size plus the item count times the record size. List rows map back to Channel entries
' through the number in each row's first column. Search results live in the form-level search
' collection and search_pos, so next_result depends on bt_search_Click having filled them first.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Component Fields "
#End Region

#Region " Component Definitions "
#End Region

#Region " Component Events"

    ''' <summary>
    ''' Asks for a new per-channel record size, writes it into every loaded channel and recomputes
    ''' the file length. If no channels are loaded, it only remembers the size in empty_m_StructSize
    ''' for later use.
    ''' </summary>
    Private Sub l_structure_changer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l_structure_changer.Click
        ' Reading Channel(1) fails when the array has no entry 1. Resume Next then carries on into
        ' the If body, so each Err.Number test below tells a real size apart from that failure.
        On Error Resume Next
        Dim i As Int32
        Dim active_structure_line As String
        If Int(Channel(1).m_StructSize) > 0 Then
            If Err.Number = 0 Then
                l_structure.Text = Channel(1).m_StructSize.ToString
                active_structure_line = "Channel Structure -> " & l_structure.Text & " <- is active" & Chr(10)
            Else
                ' Falls back to the remembered size. Str puts a leading space before a positive
                ' number.
                active_structure_line = "Channel Structure -> " & Str(empty_m_StructSize) & " <- is active" & Chr(10)
            End If
        Else
            active_structure_line = "Channel Structure -> " & Str(empty_m_StructSize) & " <- is active" & Chr(10)
        End If
        Dim item As String = InputBox( _
            Chr(10) & "863 for ProgDVB 4.53 - 4.56" & Chr(10) & _
            "868 for ProgDVB 4.56 - 4.69" & Chr(10) & _
             "876 for ProgDVB 4.70 - 4.82" & Chr(10) & _
             "886 for ProgDVB 4.83 - 5.xx" & Chr(10) & _
             active_structure_line & "Please input the new structure setting:", _
             "ProgEdit - Structure Changer for channellist", l_structure.Text)
        ' An empty answer is also what a cancelled InputBox returns, so cancelling leaves
        ' everything as it was.
        If item = "" Then Exit Sub
        item = Str2Int(item)
        ' 863 is the smallest size the prompt offers, so anything below it is refused, and so is
        ' anything above 32767, which the record's 16-bit size field cannot hold.
        If Int(item) < 863 Or Int(item) > 32767 Then
            MsgBox("Your input : -> " & item & " <- is not valid." & Chr(10) & "Only digits are allowed and must in minimum 863 and at most 32767 !", MsgBoxStyle.Information, "ProgEdit - Structure Changer for channellist")
            Exit Sub
        End If
        ' Uses the same Resume Next trick as above. The record count is taken from
        ' Header.m_ItemCount, not from the array length.
        If Int(Channel(1).m_StructSize) > -1 Then
            If Err.Number = 0 Then
                ' Error trapping is switched back on here, so a failing conversion inside the loop
                ' raises an error instead of being skipped silently.
                On Error GoTo 0
                For i = 1 To Convert.ToInt32(Header.m_ItemCount)
                    Channel(i).m_StructSize = Convert.ToInt16(item)
                Next
                ' Worked example: a header of 100 bytes, 10 items and a size of 886 give 100 + 10
                ' × 886 = 8960.
                Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + (Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize))
                l_fileposition.Text = "/ " & Convert.ToString(Header.m_FileLength)
                l_fileposition.Refresh()
                l_structure.Text = item
                empty_m_StructSize = Int(item)
            Else
                ' Runs the same update as the branch above, but error suppression is still active
                ' here.
                For i = 1 To Convert.ToInt32(Header.m_ItemCount)
                    Channel(i).m_StructSize = Convert.ToInt16(item)
                Next
                Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + (Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize))
                l_fileposition.Text = "/ " & Convert.ToString(Header.m_FileLength)
                l_fileposition.Refresh()
                l_structure.Text = item
                empty_m_StructSize = Int(item)
            End If
        Else
            ' Nothing is loaded, so only the default size for future channels changes.
            l_structure.Text = item
            empty_m_StructSize = Int(item)
        End If
    End Sub

    ''' <summary>
    ''' Only acts while the button reads "Select All". The list rows are indexed from 0, which is
    ''' why item i - 1 is used.
    ''' </summary>
    Private Sub bt_Selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Selectall.Click
        Dim i As Int32
        If bt_Selectall.Text = "Select All" Then
            For i = 1 To Convert.ToInt16(Header.m_ItemCount)
                listview_channel.Items.Item(i - 1).Selected = True
            Next
        End If
        listview_channel.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the hit list from scratch on every search, resetting search_pos so the first call
    ''' to next_result lands on hit 1.
    ''' </summary>
    Private Sub bt_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Search.Click
        Dim i As Int32
        search = New Collection
        search_pos = 0
        Dim str As String = t_searchstring.Text
        ' With no text or no channels, the Next button is disabled and search stays as an empty
        ' collection.
        If str = "" Or Convert.ToInt32(Header.m_ItemCount) = 0 Then
            bt_next_result.Enabled = False
            Exit Sub
        End If
        ' Walks the rows in their current display order, so hits are stepped through in on-screen
        ' order. Each row's first-column text is the Channel index.
        For i = 0 To Convert.ToInt32(Header.m_ItemCount) - 1
            ' InStr with CompareMethod.Text returns the 1-based match position, or 0 when the text
            ' is absent, and ignores case. Or-ing those integers gives a nonzero value, which
            ' counts as True, when any field contains the text. Numeric fields are matched on
            ' their decimal text, so searching "12" also matches 1200.
            If InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_Caption, str, CompareMethod.Text) Or _
     InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ChannelNumber.ToString, str, CompareMethod.Text) Or _
      InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_CurrentAudio.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_CurrentSubtitle.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ECM_PID.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_Level.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_LngStreamCount.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_NetworkName, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_AC3_PID.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_PCR.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_PMT_PID.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_Qam.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_Quality.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_Ratio.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_DeviceID_m_SubID.ToString, str, CompareMethod.Text) Or _
       InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_DeviceID_m_Type.ToString, str, CompareMethod.Text) Or _
        InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_DeviceID_m_DllID, str, CompareMethod.Text) Or _
        InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ProviderLabel, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_CurrentAudio.ToString, str, CompareMethod.Text) Or _
          InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_SybleRate.ToString, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_FEC.ToString, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_TeletextPid.ToString, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_VideoPid.ToString, str, CompareMethod.Text) Or _
                        InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_Freq.ToString, str, CompareMethod.Text) Or _
          InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_NID.ToString, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_LNB.ToString, str, CompareMethod.Text) Or _
              InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_PCR.ToString, str, CompareMethod.Text) Or _
              InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_SatPosition.ToString, str, CompareMethod.Text) Or _
            InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_SID.ToString, str, CompareMethod.Text) Or _
             InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ID.m_TID.ToString, str, CompareMethod.Text) Or _
        InStr(Channel(Convert.ToInt32(listview_channel.Items.Item(i).Text)).m_ServiceLabel, str, CompareMethod.Text) _
       Then
                ' This stores the row itself, not its position, so a re-sort after searching
                ' still steps to the hits.
                search.Add(listview_channel.Items.Item(i))
            End If
        Next
        ' Jumps straight to the first hit when there is one.
        If search.Count > 0 Then
            bt_next_result.Enabled = True
            next_result()
        Else
            bt_next_result.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Moves to the next hit and wraps around. Collection is 1-based, so with 3 hits search_pos
    ''' runs 1, 2, 3, 1. The stored row's current Index is looked up on each call.
    ''' </summary>
    Sub next_result()
        search_pos = search_pos + 1
        If search_pos > search.Count Then search_pos = 1
        ' With MultiSelect off, setting Selected replaces the existing selection, so only the hit
        ' ends up highlighted. Multi-select is switched back on afterwards.
        listview_channel.MultiSelect = False
        listview_channel.Items.Item(search(search_pos).Index).EnsureVisible()
        listview_channel.Items.Item(search(search_pos).Index).Focused = True
        listview_channel.Items.Item(search(search_pos).Index).Selected = True
        listview_channel.MultiSelect = True
    End Sub

    Private Sub bt_next_result_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_next_result.Click
        next_result()
    End Sub

    ''' <summary>
    ''' Pressing Enter in the search box steps to the next hit if the text is unchanged since the
    ''' last Enter. Otherwise it runs a fresh search.
    ''' </summary>
    Private Sub t_searchstring_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_searchstring.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Marks the key as handled so the Enter character is not passed on to the text box.
            e.Handled = True
            If search.Count > 0 And t_old_searchstring = t_searchstring.Text Then
                bt_next_result.Enabled = True
                next_result()
            Else
                bt_next_result.Enabled = False
                bt_search_Click(sender, e)
            End If
            ' Remembers the text so the next Enter can tell "same search, next hit" from "new
            ' search".
            t_old_searchstring = t_searchstring.Text
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected channel by first tagging its caption and then compacting the Channel
    ''' array in place. Afterwards it reselects a row near the one that had focus.
    ''' </summary>
    Private Sub bt_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Delete.Click
        stat_busy()
        ' Captured before the list is rebuilt, because the rebuild changes which item has focus.
        Dim focused As Int32 = listview_channel.FocusedItem.Index
        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()
        Dim count As Int32
        If listview_channel.SelectedItems.Count > 0 Then
            Dim j As Int32
            For j = 1 To listview_channel.SelectedItems.Count

                ' The first-column text is the Channel index, so selection order does not matter
                ' for tagging.
                ind = Convert.ToInt32(listview_channel.SelectedItems.Item(j - 1).Text)
                Channel(ind).m_Caption = "MARKED FOR DELETED"
            Next
            Dim i As Int32
            ' The upper bound of a For loop is evaluated only once. The next line stops the loop
            ' once the shrinking count falls below i.
            For i = 1 To Convert.ToInt32(Header.m_ItemCount)
                If i > Convert.ToInt32(Header.m_ItemCount) Then Exit For
                If Channel(i).m_Caption = "MARKED FOR DELETED" Then
                    count = Convert.ToInt32(Header.m_ItemCount)
                    If i < count Then
                        ' Shifts entries i+1..count down by one slot. With count 5 and i = 2,
                        ' entries 3..5 move to 2..4, and the ReDim then drops the last slot.
                        Array.Copy(Channel, i + 1, Channel, i, count - i)
                        ' m_ItemCount still holds the old count here, so the new upper bound is
                        ' old count - 1.
                        ReDim Preserve Channel(Convert.ToInt32(Header.m_ItemCount) - 1)
                        nothing_has_been_changed = False
                    Else
                        ReDim Preserve Channel(Convert.ToInt32(Header.m_ItemCount) - 1)
                        nothing_has_been_changed = False
                    End If
                    ' Steps i back so the entry that was just shifted into slot i is checked on
                    ' the next pass.
                    i = i - 1
                    count = count - 1
                    Header.m_ItemCount = Convert.ToUInt32(count)
                    If count > 0 Then
                        Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + (count * Channel(1).m_StructSize))
                    Else
                        ' With no channels left, the file is only the header.
                        Header.m_FileLength = Convert.ToUInt32(empty_HeaderSize)
                    End If

                    ' Refreshes the counters every 100 iterations so long deletions show progress
                    ' while the list is hidden.
                    If (i Mod 100) = 0 Then
                        lbl_Items.Text = count
                        l_fileposition.Text = "/ " & Convert.ToString(Header.m_FileLength)
                        l_fileposition.Refresh()
                        lbl_Items.Refresh()
                    End If
                End If
            Next
            lbl_Items.Text = count
            l_fileposition.Text = "/ " & Convert.ToString(Header.m_FileLength)
            l_fileposition.Refresh()
            lbl_Items.Refresh()
            channellisttree_OK4loading = False
        End If
        Display(True)
        Check_channellist4Double(False)
        listview_channel.Sort()
        ' count is 0 when nothing was selected, and then focused becomes -1, which skips the
        ' restore. Otherwise focus is clamped to the last row: with 10 rows, focus on 9 and 2
        ' deleted, count is 8 and focused becomes 7.
        If focused >= count Then focused = count - 1
        If focused > -1 Then
            listview_channel.MultiSelect = False
            listview_channel.Items.Item(focused).EnsureVisible()
            listview_channel.Items.Item(focused).Focused = True
            listview_channel.Items.Item(focused).Selected = True
            listview_channel.Items.Item(focused).Focused = True
            listview_channel.SelectedItems.Item(0).EnsureVisible()
            listview_channel.MultiSelect = True
        End If
        ' Once the list is empty, all property fields are enabled and reset for entering a new
        ' channel. Search, Delete and Modify are disabled and Add is enabled.
        If Convert.ToInt32(Header.m_ItemCount) = 0 Then
            t_cap.Enabled = True
            t_serv.Enabled = True
            t_prov.Enabled = True
            t_net.Enabled = True
            c_icu.Enabled = True
            c_crypted.Enabled = True
            t_Polar.Enabled = True
            c_IsAvcVideo.Enabled = True
            c_IsDVB_S2.Enabled = True
            c_IsAdultChannel.Enabled = True
            t_chnum.Enabled = True
            t_freq.Enabled = True
            t_SR.Enabled = True
            t_SatPos.Enabled = True
            t_LNB.Enabled = True
            t_QAM.Enabled = True
            t_SUBID.Enabled = True
            t_TYPE.Enabled = True
            t_DLLID.Enabled = True
            t_MultiCast.Enabled = True
            t_Port.Enabled = True
            t_NID.Enabled = True
            t_SID.Enabled = True
            t_TID.Enabled = True
            t_FEC.Enabled = True
            t_Action.Enabled = True
            t_AC3PID.Enabled = True
            t_PMTPID.Enabled = True
            t_PCRPID.Enabled = True
            t_ECMPID.Enabled = True
            t_VPID.Enabled = True
            t_ttext.Enabled = True
            t_lngstreamcnt.Enabled = True
            t_Polar.Enabled = True
            t_LngStreams.Enabled = True
            o_audio.Enabled = True
            o_ttext.Enabled = True
            o_sub.Enabled = True
            o_AC3.Enabled = True
            o_CA.Enabled = True
            o_dvbBin.Enabled = True
            t_stype.Enabled = True
            t_lng.Enabled = True
            t_ancpid.Enabled = True
            t_cpid.Enabled = True
            t_apid.Enabled = True
            t_searchstring.Enabled = False
            bt_Search.Enabled = False
            bt_Delete.Enabled = False
            bt_Modify.Enabled = False
            bt_Add.Enabled = True
            do_set_fields2default()
        End If
        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()
        stat_done()
    End Sub

    ''' <summary>
    ''' Applies the field editor's values to every selected channel through PutSelectedItems2Fields,
    ''' then redisplays the list and restores the focused row.
    ''' </summary>
    Private Sub bt_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Modify.Click
        stat_busy()
        Dim auto_chnum As Boolean
        Dim focused As Int32 = listview_channel.FocusedItem.Index
        ' Automatic channel numbering is on only while the label reads "AutoCh#" and is enabled.
        If l_channel.Text = "AutoCh#" And l_channel.Enabled = True Then
            auto_chnum = True
        End If
        ' Turns the caption/service label's text into mode 0, 1 or 2. Text that matches none of
        ' the three leaves the default of 0.
        Dim cap2service_mode As Int32
        If l_cap2service.Text = "Capt./Serv. off" Then
            cap2service_mode = 0
        ElseIf l_cap2service.Text = "Capt. >>> Serv." Then
            cap2service_mode = 1
        ElseIf l_cap2service.Text = "Capt. <<< Serv." Then
            cap2service_mode = 2
        End If
        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()
        If listview_channel.SelectedItems.Count > 0 Then
            Dim k As Int32
            ' k is the 0-based position in SelectedItems. The list is hidden but not rebuilt
            ' during this loop, so that position stays valid.
            For k = 0 To listview_channel.SelectedItems.Count - 1
                PutSelectedItems2Fields(k, auto_chnum, cap2service_mode)
                nothing_has_been_changed = False
            Next
            channellisttree_OK4loading = False
        End If
        Display(True)
        Check_channellist4Double(False)
        listview_channel.Sort()
        listview_channel.MultiSelect = False
        ' Uses the index captured before the changes. Modifying does not remove rows, so the index
        ' still exists.
        listview_channel.Items.Item(focused).EnsureVisible()
        listview_channel.Items.Item(focused).Focused = True
        listview_channel.Items.Item(focused).Selected = True
        listview_channel.Items.Item(focused).Focused = True
        listview_channel.SelectedItems.Item(0).EnsureVisible()
        listview_channel.MultiSelect = True
        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()
        stat_done()
    End Sub

    Private Sub listview_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listview_channel.VisibleChanged, ListView_doublechannelerrors.VisibleChanged
        ' Columns rebuilt while a list was hidden get their header row laid out again once it
        ' shows (Mono lays it out only on an update or a resize).
        Dim list As ListView = CType(sender, ListView)
        ' BeginUpdate followed right away by EndUpdate forces the layout pass without changing any
        ' content.
        If list.Visible Then list.BeginUpdate() : list.EndUpdate()
    End Sub

    ''' <summary>
    ''' Ignores clicks while no file is loaded (m_FileLength is 0). A click on column 0 sorts by
    ''' column 1 instead.
    ''' </summary>
    Private Sub listview_channel_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles listview_channel.ColumnClick
        If Convert.ToInt32(Header.m_FileLength) = 0 Then Exit Sub
        Dim col As Int16
        If e.Column = 0 Then
            col = 1
        Else
            col = CShort(e.Column)
        End If
        column_sorter(col)
    End Sub

    ''' <summary>
    ''' Clicking the current sort column again flips its order, while clicking a new column sorts it
    ''' ascending. lvwColumnSorter keeps the column and order between calls. The function returns no
    ''' value, and any exception raised during the sort is discarded.
    ''' </summary>
    Function column_sorter(ByVal column_marker As Int32)
        Try
            ' Determine whether the column is the same as the last column
            ' clicked.
            If (column_marker = lvwColumnSorter.SortColumn) Then
                ' Reverse the current sort direction for this column.
                If lvwColumnSorter.Order = SortOrder.Ascending Then
                    lvwColumnSorter.Order = SortOrder.Descending
                Else
                    lvwColumnSorter.Order = SortOrder.Ascending
                End If
            Else
                ' Set the column number that is to be sorted; default to
                ' ascending.
                lvwColumnSorter.SortColumn = column_marker
                lvwColumnSorter.Order = SortOrder.Ascending
            End If

            ' Perform the sort with these new sort options.
            listview_channel.Sort()
            ' Returns focus to the list so keyboard navigation continues after a header click.
            listview_channel.Focus()

        Catch ex As Exception
        End Try
    End Function
#End Region

End Class
