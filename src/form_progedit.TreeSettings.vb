' Keeps the tree header settings in HeaderTree in step with the form's check boxes, builds a new
' one-folder tree, inserts a channel entry into a tree folder, and links selections between the
' tree view, the duplicate-error list and the channel list. Check box clicks write their state
' straight into HeaderTree fields, and the type handlers also enable or disable the channel-type,
' group and sort controls. bt_treefolder_new_Click rebuilds HeaderTree and ChannelTree before it
' calls DisplayTree. Selecting a channel in the tree searches listview_channel for a channel with
' the same NID, SID and TID and passes a hit to next_result through the form-level search
' collection. Selecting duplicate-error rows selects the matching channel rows, and a single
' selected channel fills the editor fields from Channel.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when the list type is not already dynamic, and then asks for confirmation first.
    ''' No puts the check boxes back to match the current m_Type. Yes switches to dynamic and
    ''' enables the filter and grouping controls, which c_type_fav_Click disables again.
    ''' </summary>
    Private Sub c_type_dyn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_type_dyn.Click
        Dim answer As Object
        If HeaderTree.m_Type <> LIST_TYPE.LT_DYNAMIC Then
            ' MsgBox returns a MsgBoxResult; it is held in an Object and compared with
            ' MsgBoxResult.Yes, so any answer other than Yes takes the undo branch.
            answer = MsgBox("Dynamic calculator is integrated in ProgDVB and cannot manipulate at this time." & vbLf & "Do you really want to calculate this by yourself ?", MsgBoxStyle.YesNo, _
                            "ProgEdit - Warning")
            If answer <> MsgBoxResult.Yes Then
                ' User chose No.
                c_type_dyn.Checked = False : c_type_fav.Checked = (HeaderTree.m_Type = LIST_TYPE.LT_FAVORITES)
            Else
                ' User chose Yes.
                c_type_dyn.Checked = True
                c_type_fav.Checked = False
                HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC
                c_channeltype_TV.Enabled = True
                c_channeltype_Radio.Enabled = True
                c_channeltype_Other.Enabled = True
                ComboBox_Group.Enabled = True
                ComboBox_Sort.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switching to favorites needs no confirmation, and it disables the same five controls that
    ''' the dynamic branch enables.
    ''' </summary>
    Private Sub c_type_fav_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_type_fav.Click
        c_type_dyn.Checked = False
        c_type_fav.Checked = True
        c_type_dyn.Checked = False
        HeaderTree.m_Type = LIST_TYPE.LT_FAVORITES
        c_channeltype_TV.Enabled = False
        c_channeltype_Radio.Enabled = False
        c_channeltype_Other.Enabled = False
        ComboBox_Group.Enabled = False
        ComboBox_Sort.Enabled = False
    End Sub

    ''' <summary>
    ''' HeaderTree.m_bRequestForDelete ends up equal to the box's Checked state after the click; the
    ''' two handlers below follow the same pattern for m_bShowNumber and m_bLocalNumber.
    ''' </summary>
    Private Sub c_deleterequest_Tree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_deleterequest_Tree.Click
        If c_deleterequest_Tree.Checked Then
            HeaderTree.m_bRequestForDelete = True
        Else
            HeaderTree.m_bRequestForDelete = False
        End If
    End Sub

    Private Sub c_shownumber_Tree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_shownumber_Tree.Click
        If c_shownumber_Tree.Checked Then
            HeaderTree.m_bShowNumber = True
        Else
            HeaderTree.m_bShowNumber = False
        End If
    End Sub


    Private Sub c_localnumber_Tree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_localnumber_Tree.Click
        If c_localnumber_Tree.Checked Then
            HeaderTree.m_bLocalNumber = True
        Else
            HeaderTree.m_bLocalNumber = False
        End If
    End Sub

    ''' <summary>
    ''' m_ChannelTypes uses index 0 for TV, 1 for Radio and 2 for Other; bt_treefolder_new_Click
    ''' sizes it to 0..2.
    ''' </summary>
    Private Sub c_channeltype_TV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_channeltype_TV.Click
        If c_channeltype_TV.Checked Then
            HeaderTree.m_ChannelTypes(0) = True
        Else
            HeaderTree.m_ChannelTypes(0) = False
        End If
    End Sub

    Private Sub c_channeltype_Radio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_channeltype_Radio.Click
        If c_channeltype_Radio.Checked Then
            HeaderTree.m_ChannelTypes(1) = True
        Else
            HeaderTree.m_ChannelTypes(1) = False
        End If
    End Sub

    Private Sub c_channeltype_Other_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_channeltype_Other.Click
        If c_channeltype_Other.Checked Then
            HeaderTree.m_ChannelTypes(2) = True
        Else
            HeaderTree.m_ChannelTypes(2) = False
        End If
    End Sub

    ''' <summary>
    ''' Inserts one new entry, built from the editor text boxes, into the channel array of folder
    ''' ChannelTree(n2pos + 1) at index cpos + 2, and moves every later entry up one slot. Example
    ''' with n = 3 and cpos = 0: entries 0 and 1 are kept, the new entry goes to 2, old entries 2
    ''' and 3 move to 3 and 4, and the count becomes 4.
    ''' </summary>
    Public Sub add_channel2tree(ByVal cpos As Integer, ByVal n2pos As Integer, ByVal n1pos As Integer)
        Dim n As Integer
        Dim buf() As TChannelTreeIDStruct

        ' The array is expected to hold n + 1 slots (0..n), because the second copy reads up to
        ' source index n.
        n = ChannelTree(n2pos + 1).m_ChannelsCount

        ReDim buf(n + 1)
        Array.Copy(ChannelTree(n2pos + 1).m_ChannelsInTree, buf, cpos + 2)
        ChannelTree(n2pos + 1).m_ChannelsCount = n + 1
        ' Convert.ToUInt16 and Convert.ToUInt32 throw on text that is not numeric or is out of
        ' range, and nothing here catches the exception, so it reaches the caller.
        buf(cpos + 2).m_Freq = CInt(Str2Int(t_freq.Text))
        buf(cpos + 2).m_LNB = Convert.ToUInt16(t_LNB.Text)
        buf(cpos + 2).m_NID = Convert.ToUInt32(t_NID.Text)
        buf(cpos + 2).m_SatPosition = Convert.ToUInt16(t_SatPos.Text)
        buf(cpos + 2).m_SID = Convert.ToUInt32(t_SID.Text)
        buf(cpos + 2).m_TID = Convert.ToUInt32(t_TID.Text)
        Array.Copy(ChannelTree(n2pos + 1).m_ChannelsInTree, cpos + 2, buf, cpos + 3, n - cpos - 1)
        ReDim ChannelTree(n2pos + 1).m_ChannelsInTree(n + 1)
        ' The folder now refers to buf, which holds n + 2 slots, matching the raised count plus
        ' one.
        ChannelTree(n2pos + 1).m_ChannelsInTree = buf
    End Sub

    ''' <summary>
    ''' A root node disables folder editing and the move buttons. For any other node, the handler
    ''' decides whether it is a folder or a channel inside a folder, fills the folder box, and for a
    ''' channel looks up the matching channel row.
    ''' </summary>
    Private Sub TreeView_ChannelTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView_ChannelTree.AfterSelect
        Dim n2pos As Integer
        Dim t As Boolean
        Dim i As Integer
        Dim cpos As Integer

        ' With Resume Next, any failing statement is skipped and the next one runs. This covers
        ' reading Parent.Text when there is no parent, and tree or list indexes that are out of
        ' range.
        On Error Resume Next

        ' A root node has no parent and its FullPath equals its Text. Because And does not
        ' short-circuit, both sides are always evaluated.
        If TreeView_ChannelTree.SelectedNode.Parent Is Nothing And _
            TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath Then
            t_treefolder.Enabled = False
            bt_treefolder_change.Enabled = False
            bt_up.Enabled = False
            bt_down.Enabled = False
            bt_left.Enabled = False
            bt_right.Enabled = False
        Else
            ' A node whose parent's text equals HeaderTree.m_Caption is treated as a folder. Any
            ' other non-root node is treated as a channel, and its parent is the folder.
            If TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption Then
                t_treefolder.Enabled = True
                bt_treefolder_change.Enabled = True
                bt_treefolder_add.Enabled = True
                bt_up.Enabled = True
                bt_down.Enabled = True
                bt_left.Enabled = True
                bt_right.Enabled = True
                ' The folder box shows the parent's name for a channel and the node's own name for
                ' a folder. n2pos is the folder's tree index plus 1, because ChannelTree folders
                ' start at index 1.
                t_treefolder.Text = TreeView_ChannelTree.SelectedNode.Parent.Text
                n2pos = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
            Else
                t_treefolder.Enabled = True
                bt_treefolder_change.Enabled = True
                bt_treefolder_add.Enabled = True
                bt_up.Enabled = True
                bt_down.Enabled = True
                bt_left.Enabled = True
                bt_right.Enabled = True
                t_treefolder.Text = TreeView_ChannelTree.SelectedNode.Text
                n2pos = TreeView_ChannelTree.SelectedNode.Index + 1
            End If
            ' Repeats the same classification to set t, which is True only for a channel node;
            ' cpos is the channel's index within its folder plus 1.
            If TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption Then
                n2pos = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
                cpos = CInt(CStr(TreeView_ChannelTree.SelectedNode.Index + 1))
                t = True
            Else
                n2pos = TreeView_ChannelTree.SelectedNode.Index + 1
                t = False
            End If
            If t Then
                n2pos = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
                cpos = CInt(CStr(TreeView_ChannelTree.SelectedNode.Index + 1))
                ' The form-level search collection is emptied and search_pos is reset to 0 before
                ' the scan; next_result is called only when the scan has added at least one item.
                search = New Collection
                search_pos = 0
                ' When TreeNode_delete is set, the entry looked up in ChannelTree is the one just
                ' before the selected node.
                If TreeNode_delete Then
                    cpos = cpos - 1
                End If
                For i = 0 To Header.m_ItemCount - 1
                    ' Each listview_channel row text is an index into Channel. A tree entry
                    ' matches a channel when NID, SID and TID are all equal. The test is kept in
                    ' t first, so a failing one is skipped as no match.
                    t = False
                    t = Channel(CInt(listview_channel.Items(i).Text)).m_ID.m_NID = ChannelTree(n2pos).m_ChannelsInTree(cpos).m_NID _
                        And _
                        Channel(CInt(listview_channel.Items(i).Text)).m_ID.m_SID = ChannelTree(n2pos).m_ChannelsInTree(cpos).m_SID _
                        And _
                        Channel(CInt(listview_channel.Items(i).Text)).m_ID.m_TID = ChannelTree(n2pos).m_ChannelsInTree(cpos).m_TID
                    If t Then
                        search.Add(listview_channel.Items(i))
                        ' Setting i to m_ItemCount ends the loop after the first match, so search
                        ' never holds more than one item.
                        i = Header.m_ItemCount
                    End If
                Next i
                If search.Count > 0 Then
                    next_result()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for a name, then resets the header labels, HeaderTree and ChannelTree to a favorites
    ''' tree holding one empty folder, redraws it and expands the root.
    ''' </summary>
    Private Sub bt_treefolder_new_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_treefolder_new.Click
        Dim tree_name As String
        Dim n As Integer

        tree_name = InputBox("Please input the name of new channel list tree:", "ProgEdit - New Channel List Tree")
        ' An empty reply, which InputBox also returns on Cancel, falls back to the name ProgEdit.
        If tree_name = "" Then tree_name = "ProgEdit"


        'new header and empty trees
        stat_busy()
        l_ID_Tree.Text = ""
        l_structure_tree.Text = ""
        l_structure_treeperchannel.Text = ""
        l_Version_Tree.Text = ""
        l_headersize_tree.Text = ""
        ' Refresh repaints the cleared labels immediately, before the rest of the rebuild runs.
        l_ID_Tree.Refresh()
        l_structure_tree.Refresh()
        l_structure_treeperchannel.Refresh()
        l_Version_Tree.Refresh()
        l_headersize_tree.Refresh()
        'set header
        HeaderTree.m_ID = 1121958970
        HeaderTree.m_Version = empty_m_Version_Tree
        HeaderTree.m_HeaderSize = empty_HeaderSize_Tree
        HeaderTree.m_FileLength = 0
        ' An item count of 1 matches the single folder created at ChannelTree(1) below.
        HeaderTree.m_ItemCount = 1

        HeaderTree.m_Type = LIST_TYPE.LT_FAVORITES
        c_type_dyn.Checked = False
        c_type_fav.Checked = True

        HeaderTree.m_bRequestForDelete = True
        c_deleterequest_Tree.Checked = True
        HeaderTree.m_bShowNumber = False
        c_shownumber_Tree.Checked = True
        HeaderTree.m_bLocalNumber = True
        c_localnumber_Tree.Checked = True

        ' The array spans indexes 0..1, and only index 1 receives the zeroed filter entry.
        HeaderTree.FilterItemList = New TStorageTreeFileHeader_FilterItemList(1) {} 'delphi rev.diff,[1..1]
        HeaderTree.m_FilterItemCount = 2
        HeaderTree.FilterItemList(1).m_Position = 0
        HeaderTree.FilterItemList(1).m_Lnb = 0
        HeaderTree.FilterItemList(1).m_DeviceID_m_SubID = 0
        HeaderTree.FilterItemList(1).m_DeviceID_m_Type = 0
        HeaderTree.FilterItemList(1).m_DeviceID_m_DllID = ""


        ' All three channel types start enabled, and the three check boxes are set to match.
        ReDim HeaderTree.m_ChannelTypes(2) 'delphi rev.diff
        For n = 0 To 2
            HeaderTree.m_ChannelTypes(n) = True
        Next n
        c_channeltype_TV.Checked = True
        c_channeltype_Radio.Checked = True
        c_channeltype_Other.Checked = True
        ' The caption is padded with NUL characters to 64; a longer name is cut to 64.
        HeaderTree.m_Caption = Mid(tree_name + New String(ControlChars.NullChar, 64), 1, 64)
        ' Names shorter than 5 characters are left-padded with 5 NULs so that the Mid start
        ' positions below stay at 1 or more. Example: "ProgEdit" gives Last4 "Edit" and Last5
        ' "gEdit"; "TV" becomes 7 characters, giving Last4 as two NULs plus "TV" and Last5 as
        ' three NULs plus "TV". Each result is then padded with NULs to 64 characters.
        If Len(tree_name) < 5 Then tree_name = New String(ControlChars.NullChar, 5) + tree_name
        HeaderTree.m_Caption_Last4 = Mid(tree_name, 1 + Len(tree_name) - 4, 4) + New String(ControlChars.NullChar, 60)
        HeaderTree.m_Caption_Last5 = Mid(tree_name, 1 + Len(tree_name) - 5, 5) + New String(ControlChars.NullChar, 59)
        ' Satellite positions 1..500 are zeroed and the position count starts at 0.
        ReDim HeaderTree.m_SatPosition(500)
        For n = 1 To 500
            HeaderTree.m_SatPosition(n) = 0
        Next n
        HeaderTree.m_SatPositionCount = 0
        HeaderTree.m_SortType = SORT_TYPE.ST_TYPE
        HeaderTree.m_GroupType = GROUP_TYPE.GT_NETWORK_NAME

        'new tree
        ReDim ChannelTree(0)
        ' Slot 0 is left at its defaults and the only folder lives at index 1, matching the n2pos
        ' = index + 1 mapping in TreeView_ChannelTree_AfterSelect.
        ReDim ChannelTree(1)
        ChannelTree(1).m_StructSize = empty_m_StructSize_TreePerFolder
        ChannelTree(1).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
        ChannelTree(1).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
        ' The folder caption is padded with NULs to 64 characters, the same width as the header
        ' caption.
        ChannelTree(1).m_Caption = "New Folder" & New String(ControlChars.NullChar, 64 - Len("New Folder"))
        ChannelTree(1).m_ChannelsCount = 0
        ' One slot (index 0) with a count of 0 keeps the count-plus-one slot layout that
        ' add_channel2tree expects.
        ReDim ChannelTree(1).m_ChannelsInTree(0)

        'delphi rev.diff
        listview_tree_channel_in.Hide()

        ' DisplayTree runs only after HeaderTree and ChannelTree are fully rebuilt;
        ' listview_tree_channel_in stays hidden while it runs and is shown and focused afterwards.
        DisplayTree(False)
        '   call next line not in Delphi
        l_structure_tree.Text = CStr(empty_m_StructSize_TreePerFolder)

        l_structure_treeperchannel.Text = "/ " & CStr(empty_m_StructSize_TreePerChannel)

        l_headersize_tree.Text = CStr(HeaderTree.m_HeaderSize)
        l_Version_Tree.Text = CStr(HeaderTree.m_Version)
        l_ID_Tree.Text = "ID:" & CStr(HeaderTree.m_ID)

        'delphi rev.diff
        listview_tree_channel_in.Show()
        listview_tree_channel_in.Focus()
        'delphi rev.diff
        bt_Add.Enabled = True


        'create so far an empty tree, but with folder "New Folder" for backup here
        TreeView_ChannelTree.Nodes.Item(0).Expand()
        ' Node 0 is the root that DisplayTree has just built; expanding it shows the New Folder
        ' entry.
        stat_done()
    End Sub

    Private Sub ListView_doublechannelerrors_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView_doublechannelerrors.ColumnClick
        'Determine whether the clicked column is already the column that
        '       is being sorted. 
        If e.Column = lvwColumnSorter_Error.SortColumn Then
            'Reverse the current sort direction 
            If lvwColumnSorter_Error.Order = SortOrder.Ascending Then
                ' Clicking the column that is already sorted flips the direction; the Sort call
                ' below then reorders the rows with these settings.
                lvwColumnSorter_Error.Order = SortOrder.Descending
            Else
                lvwColumnSorter_Error.Order = SortOrder.Ascending
            End If
        Else
            'Set the column number that is To be sorted; default to ascending
            lvwColumnSorter_Error.SortColumn = e.Column
            lvwColumnSorter_Error.Order = SortOrder.Ascending
        End If
        'Perform the sort with these new sort options
        Me.ListView_doublechannelerrors.Sort()
    End Sub

    ''' <summary>
    ''' Each duplicate-error row's text is a 1-based channel number, so that number minus 1 is the
    ''' row index in listview_channel. Those rows are selected, and then the normal single or
    ''' multiple selection handling below runs.
    ''' </summary>
    Private Sub ListView_doublechannelerrors_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView_doublechannelerrors.SelectedIndexChanged
        Dim n As Integer

        If ListView_doublechannelerrors.SelectedItems.Count > 0 Then
            ind = Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(0).Text)
            ' The channel list is hidden while the rows are selected one by one and shown again
            ' afterwards.
            listview_channel.Visible = False
            listview_channel.SelectedItems.Clear()
            For n = 1 To ListView_doublechannelerrors.SelectedItems.Count
                listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(n - 1).Text) - 1).Selected = True
            Next n
            listview_channel.Visible = True
            ' After the For loop, n is Count + 1, so n - 2 is the last selected error row. For
            ' example, with 3 rows selected the loop ends with n = 4, and row 2 is the one focused
            ' and scrolled into view.
            listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(n - 2).Text) - 1).Focused = True
            listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(n - 2).Text) - 1).EnsureVisible()
        End If

        If listview_channel.SelectedItems.Count = 1 Then
            ' The channel row text is an index into Channel; the form-level ind is set to it and
            ' used for every field below.
            ind = Convert.ToInt32(listview_channel.SelectedItems(0).Text)
            t_cap.Text = Channel(ind).m_Caption
            t_net.Text = Channel(ind).m_NetworkName
            t_prov.Text = Channel(ind).m_ProviderLabel
            t_serv.Text = Channel(ind).m_ServiceLabel
            c_crypted.Checked = (Channel(ind).m_Crypted <> 0)
            c_icu.Checked = Channel(ind).m_IsCanUpdate
            c_IsAvcVideo.Checked = Channel(ind).m_bIsAvcVideo
            c_IsDVB_S2.Checked = Channel(ind).m_bIsDVB_S2
            c_IsAdultChannel.Checked = Channel(ind).m_bAdultChannel
            t_PMTPID.Text = CStr(Channel(ind).m_PMT_PID)
            t_VPID.Text = CStr(Channel(ind).m_VideoPid)
            t_PCRPID.Text = CStr(Channel(ind).m_ID.m_PCR)
            t_AC3PID.Text = CStr(Channel(ind).m_AC3_PID)
            t_ECMPID.Text = CStr(Channel(ind).m_ECM_PID)
            t_LNB.Text = CStr(Channel(ind).m_ID.m_LNB)
            t_NID.Text = CStr(Channel(ind).m_ID.m_NID)
            t_TID.Text = CStr(Channel(ind).m_ID.m_TID)
            t_SID.Text = CStr(Channel(ind).m_ID.m_SID)
            t_Polar.SelectedIndex = CInt(Channel(ind).m_Polar)
            t_FEC.SelectedIndex = CInt(Channel(ind).m_FEC)
            t_Service_Type.Text = CStr(Channel(ind).m_Service_Type)
            t_Action.SelectedIndex = CInt(Channel(ind).m_Action)
            t_freq.Text = CStr(Channel(ind).m_ID.m_Freq)
            t_SR.Text = CStr(Channel(ind).m_SybleRate)
            t_SatPos.Text = CStr(Channel(ind).m_ID.m_SatPosition)
            t_QAM.Text = CStr(Channel(ind).m_Qam)
            t_SUBID.Text = CStr(Channel(ind).m_DeviceID_m_SubID)
            t_TYPE.Text = CStr(Channel(ind).m_DeviceID_m_Type)
            If (Channel(ind).m_DeviceID_m_DllID) = Nothing Then
                t_DLLID.Text = ""
            Else
                t_DLLID.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_DeviceID_m_DllID))
            End If
            t_Port.Text = CStr(Channel(ind).m_Port)
            ' Each multicast part is formatted as three zero-padded digits, so the parts 239, 1, 2
            ' and 3 are shown as 239.001.002.003.
            t_MultiCast.Text = Channel(ind).m_MulticastGroup1.ToString("D3") & "." & Channel(ind).m_MulticastGroup2.ToString("D3") & "." & Channel(ind).m_MulticastGroup3.ToString("D3") & "." & Channel(ind).m_MulticastGroup4.ToString("D3")
            t_chnum.Text = CStr(Channel(ind).m_ChannelNumber)
            t_ttext.Text = CStr(Channel(ind).m_TeletextPid)
            ' The first language stream is selected before RetrieveLSType, and the stream fields
            ' below read the entry at that selected index.
            t_LngStreams.SelectedIndex = 0
            RetrieveLSType()
            t_stype.Text = CStr(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_SubType)

            t_lng.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Language))

            t_cpid.Text = CStr(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_compostion_page_id_PageNumber)
            t_ancpid.Text = CStr(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_ancillary_page_id_MagazineNumber)
            t_apid.Text = CStr(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Pid)
            t_lngstreamcnt.Text = CStr(Channel(ind).m_LngStreamCount)
            t_CurAPID.SelectedIndex = CShort(Channel(ind).m_CurrentAudio)
            do_check_ServiceStatus(True, False, False, ind)

            t_cap.Enabled = True
            t_serv.Enabled = True
            t_prov.Enabled = True
            t_net.Enabled = True
            c_icu.Enabled = True
            c_crypted.Enabled = True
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
            t_PMTPID.Enabled = True
            t_VPID.Enabled = True
            t_PCRPID.Enabled = True
            t_AC3PID.Enabled = True
            t_ECMPID.Enabled = True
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
            t_searchstring.Enabled = True
            bt_Search.Enabled = True
            bt_Delete.Enabled = True
            bt_Modify.Enabled = True
            bt_Add.Enabled = True
            bt_Apply_lngstream.Enabled = True
            ' Str puts a leading space before a non-negative number, so the label reads " 1
            ' channel selected".
            l_selected_channels.Text = Str(listview_channel.SelectedItems.Count) & " channel selected"
        ElseIf listview_channel.SelectedItems.Count > 1 Then
            t_cap.Enabled = False
            t_serv.Enabled = False
            t_prov.Enabled = False
            t_net.Enabled = False
            c_icu.Enabled = False
            t_Polar.Enabled = False
            c_crypted.Enabled = False
            c_IsAvcVideo.Enabled = False
            c_IsDVB_S2.Enabled = False
            c_IsAdultChannel.Enabled = False
            t_chnum.Enabled = False
            t_freq.Enabled = False
            t_SR.Enabled = False
            t_SatPos.Enabled = False
            t_LNB.Enabled = False
            t_QAM.Enabled = False
            t_SUBID.Enabled = False
            t_TYPE.Enabled = False
            t_DLLID.Enabled = False
            t_MultiCast.Enabled = False
            t_Port.Enabled = False
            t_NID.Enabled = False
            t_SID.Enabled = False
            t_TID.Enabled = False
            t_FEC.Enabled = False
            t_Action.Enabled = False
            t_PMTPID.Enabled = False
            t_VPID.Enabled = False
            t_PCRPID.Enabled = False
            t_AC3PID.Enabled = False
            t_ECMPID.Enabled = False
            t_ttext.Enabled = False
            t_lngstreamcnt.Enabled = False
            t_Polar.Enabled = False
            t_LngStreams.Enabled = False
            o_audio.Enabled = False
            o_ttext.Enabled = False
            o_sub.Enabled = False
            o_AC3.Enabled = False
            o_CA.Enabled = False
            o_dvbBin.Enabled = False
            t_stype.Enabled = False
            t_lng.Enabled = False
            t_ancpid.Enabled = False
            t_cpid.Enabled = False
            t_apid.Enabled = False
            t_searchstring.Enabled = True
            bt_Search.Enabled = True
            bt_Delete.Enabled = True
            bt_Add.Enabled = False
            bt_Modify.Enabled = True
            bt_Apply_lngstream.Enabled = False
            l_selected_channels.Text = Str(listview_channel.SelectedItems.Count) & " channels selected"
        End If
    End Sub
End Class
