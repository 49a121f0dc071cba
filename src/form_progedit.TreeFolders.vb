' Edits a channel tree whose root node holds folder nodes, which in turn hold channel nodes, and
' keeps the 1-based ChannelTree array and the HeaderTree header in step with the TreeView. The
' handlers add selected channels to a folder, delete a channel or a folder, add and rename
' folders, rename the tree, and open or save it through file dialogs. Each editing handler first
' refuses dynamic lists. It then turns the selected node's 0-based Index into a 1-based folder and
' entry number, reshapes the arrays with Array.Copy and moves the matching TreeView nodes. Array
' positions are always derived from node positions, so both structures must change together. Last,
' each handler recomputes HeaderTree.m_FileLength with channeltree_FileLength_calc and refreshes
' the labels.
Imports System.Text
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Math
Imports System.Net.Sockets


Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds every channel selected in the list view to the folder picked in the tree. A channel
    ''' node inserts at its own position and pushes it down; a folder node appends at its end. The
    ''' ChannelTree record and the tree view are updated together.
    ''' </summary>
    Private Sub bt_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_right.Click
        'Add
        If HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC Then
            ' Dynamic lists are rejected before any array or node is touched; every editing
            ' handler below opens with this same guard.
            MsgBox("*Dynamic channel list trees* are *readonly* !" & vbLf & "Arrange allowed only in *favorite channeltrees !")
            Exit Sub
        End If
        ' The colon puts Exit Sub inside the single-line If, so the handler stops only when
        ' nothing is selected.
        If listview_channel.SelectedItems.Count < 1 Then MsgBox("No channels are selected for adding channels to tree list !") : Exit Sub
        ' A node with no parent whose Text equals its FullPath is the root; channels cannot go
        ' directly under it, so the editing buttons are disabled and the handler leaves.
        If TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath Then t_treefolder.Enabled = False : bt_treefolder_change.Enabled = False : bt_up.Enabled = False : bt_down.Enabled = False : bt_left.Enabled = False : bt_right.Enabled = False : Exit Sub
        Dim selected_node_folder As Integer
        Dim selected_node_entry As Integer
        Dim entries_count_old As Integer
        Dim sub_node As Boolean
        Dim i As Integer
        ' A parent other than the root (whose text is the header caption) means a channel is
        ' selected: the new channels go into that channel's folder, starting at the channel's own
        ' 1-based position so it is pushed down.
        If (TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption) Then
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
            entries_count_old = TreeView_ChannelTree.SelectedNode.Parent.GetNodeCount(True)
            selected_node_entry = Convert.ToString(TreeView_ChannelTree.SelectedNode.Index + 1)
            sub_node = True
        Else
            ' A folder is selected, so the insert position is one past its last channel; both
            ' branches give count+1, e.g. a folder with 3 channels gets entry 4 and an empty one
            ' gets entry 1.
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Index + 1
            entries_count_old = TreeView_ChannelTree.SelectedNode.GetNodeCount(True)
            If entries_count_old < 1 Then
                selected_node_entry = 1
            Else
                selected_node_entry = entries_count_old + 1
            End If
            sub_node = False
        End If
        ' Each pass inserts the i-th selected channel; the record below is built from the field
        ' text boxes (t_freq, t_SID and so on), so PutSelectedItems2Fields for item i must run
        ' before they are read.
        For i = 0 To listview_channel.SelectedItems.Count - 1
            PutSelectedItems2Fields(i, False, 0)
            ' The list item's Text is used as the index into Channel, marking that channel as
            ' present in the tree.
            Channel(Convert.ToInt32(listview_channel.SelectedItems(i).Text)).m_ChInTree = "Yes"
            Dim NewTreeView_Node As TreeNode
            Dim temp_store_node As TreeNode
            ' FilterItemList(1) is overwritten on every pass, so after the loop it holds the
            ' values of the last selected channel.
            HeaderTree.FilterItemList(1).m_Position = Convert.ToUInt16(t_SatPos.Text)
            HeaderTree.FilterItemList(1).m_Lnb = Convert.ToUInt16(t_LNB.Text)
            HeaderTree.FilterItemList(1).m_DeviceID_m_SubID = Convert.ToUInt32(t_SUBID.Text)
            HeaderTree.FilterItemList(1).m_DeviceID_m_Type = Convert.ToUInt16(t_TYPE.Text)
            ' The DLL ID is padded with NULs to 8 characters before the byte round trip, giving a
            ' fixed-width value.
            HeaderTree.FilterItemList(1).m_DeviceID_m_DllID = UnicodeLib.GetString(UTF8Lib.GetBytes(t_DLLID.Text & New String(vbNullChar, 8 - Len(t_DLLID.Text))))

            ' Slot 0 is unused, so the upper bound becomes old count + 1 + i, one new slot per
            ' channel inserted so far; e.g. 3 channels and the second item (i=1) give an upper
            ' bound of 5.
            ReDim Preserve ChannelTree(selected_node_folder).m_ChannelsInTree(entries_count_old + 1 + i)
            ' Shifts the entries from the insert position up by one to free that slot; with bound
            ' 5 and entry 2 it copies 3 items from 2..4 to 3..5, and Array.Copy handles the
            ' overlap as if it used a temporary copy.
            System.Array.Copy(ChannelTree(selected_node_folder).m_ChannelsInTree, selected_node_entry, ChannelTree(selected_node_folder).m_ChannelsInTree, selected_node_entry + 1, (entries_count_old + 1 + i - selected_node_entry))
            ' Count and StructSize grow together by one channel on each pass, keeping the size
            ' consistent with the entries.
            ChannelTree(selected_node_folder).m_ChannelsCount = entries_count_old + 1 + i
            ChannelTree(selected_node_folder).m_StructSize = ChannelTree(selected_node_folder).m_StructSize + empty_m_StructSize_TreePerChannel
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_Freq = Str2Int(t_freq.Text)
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_LNB = Convert.ToUInt16(t_LNB.Text)
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_NID = Convert.ToUInt32(t_NID.Text)
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_SatPosition = Convert.ToUInt16(t_SatPos.Text)
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_SID = Convert.ToUInt32(t_SID.Text)
            ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_TID = Convert.ToUInt32(t_TID.Text)
            ' The PCR field is written only for versions above 105.
            If HeaderTree.m_Version > 105 Then
                ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_PCR = Convert.ToUInt16(t_PCRPID.Text)
            End If
            ' Device fields are written only when the per-channel struct is big enough to hold
            ' them: SubID for any size above 16, Type from 20 up, and DllID from 28 up; e.g. size
            ' 20 writes SubID and Type but not DllID.
            If empty_m_StructSize_TreePerChannel > 16 Then
                If empty_m_StructSize_TreePerChannel + 4 > 19 Then
                    ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_DeviceID_m_SubID = Convert.ToUInt32(t_SUBID.Text)
                End If
                If empty_m_StructSize_TreePerChannel + 1 > 20 Then
                    ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_DeviceID_m_Type = Convert.ToUInt16(t_TYPE.Text)
                End If
                If empty_m_StructSize_TreePerChannel + 1 > 28 Then
                    ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_DeviceID_m_DllID = UnicodeLib.GetString(UTF8Lib.GetBytes(t_DLLID.Text & New String(vbNullChar, 8 - Len(t_DLLID.Text))))
                End If
            End If

            ' The node is added at the end of the folder, then removed and reinserted at entry-1
            ' (0-based), so its position matches the array slot filled above.
            TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1).Nodes.Add(New TreeNode(t_cap.Text))
            ' The user's selection is saved here and restored after the move, so it stays on the
            ' node picked before the insert.
            temp_store_node = TreeView_ChannelTree.SelectedNode
            NewTreeView_Node = TreeView_ChannelTree.Nodes(0).Nodes((selected_node_folder - 1)).Nodes((TreeView_ChannelTree.Nodes(0).Nodes((selected_node_folder - 1)).Nodes.Count - 1))
            NewTreeView_Node.Remove()
            If sub_node = False Then
                TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1).Nodes.Insert(selected_node_entry - 1, NewTreeView_Node)
            Else
                TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1).Nodes.Insert(selected_node_entry - 1, NewTreeView_Node)
            End If
            ' The next selected channel goes directly after this one, keeping list order;
            ' inserting three items at entry 2 fills entries 2, 3 and 4.
            selected_node_entry = selected_node_entry + 1
            TreeView_ChannelTree.SelectedNode = temp_store_node
        Next

        TreeView_ChannelTree.SelectedNode.Expand()
        TreeView_ChannelTree.SelectedNode.EnsureVisible()
        ' The file length is recalculated once, after all inserts; lbl_Items_Tree shows
        ' HeaderTree.m_ItemCount, which this handler leaves unchanged.
        HeaderTree.m_FileLength = Convert.ToUInt32(channeltree_FileLength_calc(0))
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString
        l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString

    End Sub
    ''' <summary>
    ''' Shows the selected node's 1-based position in its parent, the parent's 1-based position,
    ''' both captions and both descendant counts in a message box; it reads Parent, so the selected
    ''' node must not be the root.
    ''' </summary>
    Public Function whoami()
        Dim selected_node_entry As Integer
        Dim entries_count_old As Integer
        Dim selected_node_folder As Integer
        Dim entries_count_old_folder As Integer
        Dim t_str As String
        selected_node_entry = TreeView_ChannelTree.SelectedNode.Index + 1
        entries_count_old = TreeView_ChannelTree.SelectedNode.GetNodeCount(True)
        selected_node_folder = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
        entries_count_old_folder = TreeView_ChannelTree.SelectedNode.Parent.GetNodeCount(True)
        t_str = "Stehe auf Node:" & Str(selected_node_folder) & "/" & Str(selected_node_entry) & "mitBezeichnung:" & TreeView_ChannelTree.SelectedNode.Parent.Text & "/" & TreeView_ChannelTree.SelectedNode.Text & "Anzahl ist:" & Str(entries_count_old_folder) & "/" & entries_count_old
        MsgBox(t_str, MsgBoxStyle.Information)
    End Function

    ''' <summary>
    ''' Classifies the selection by depth: no parent gives Bouquet, a parentless parent gives
    ''' Favorite, anything deeper gives Channel, and the 0-based indexes of the node and its
    ''' ancestors are filled in; fields for deeper levels keep their defaults.
    ''' </summary>
    Function GetNodeType() As SelNode
        If (TreeView_ChannelTree.SelectedNode.Parent Is Nothing) Then
            GetNodeType.NodeType = NodeType.Bouquet
            GetNodeType.selected_node_1 = TreeView_ChannelTree.SelectedNode.Index
        ElseIf (TreeView_ChannelTree.SelectedNode.Parent.Parent Is Nothing) Then
            GetNodeType.NodeType = NodeType.Favorite
            GetNodeType.selected_node_2 = TreeView_ChannelTree.SelectedNode.Index
            GetNodeType.selected_node_1 = TreeView_ChannelTree.SelectedNode.Parent.Index
        Else
            GetNodeType.NodeType = NodeType.Channel
            GetNodeType.selected_channel = TreeView_ChannelTree.SelectedNode.Index
            GetNodeType.selected_node_2 = TreeView_ChannelTree.SelectedNode.Parent.Index
            GetNodeType.selected_node_1 = TreeView_ChannelTree.SelectedNode.Parent.Parent.Index
        End If
    End Function


    ''' <summary>
    ''' Deletes the selected channel from its folder, or the selected folder with its channels, and
    ''' moves the selection to a neighbouring node.
    ''' </summary>
    Private Sub bt_left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_left.Click
        'Del
        Dim i As Integer
        Dim selected_node_folder As Integer
        Dim selected_node_entry As Integer
        Dim sub_node As Boolean
        If HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC Then
            MsgBox("*Dynamic channel list trees* are *readonly* !" & vbLf & "Arrange allowed only in *favorite channeltrees !")
            Exit Sub
        End If
        ' From here any runtime error silently continues at the next statement instead of ending
        ' the handler.
        On Error Resume Next
        If TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath Then t_treefolder.Enabled = True : bt_treefolder_change.Enabled = False : bt_up.Enabled = False : bt_down.Enabled = False : bt_left.Enabled = False : bt_right.Enabled = False : Exit Sub
        ' As in the add handler, a parent other than the root means a single channel is being
        ' deleted; otherwise the whole folder is.
        If (TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption) Then
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
            selected_node_entry = Convert.ToString(TreeView_ChannelTree.SelectedNode.Index + 1)
            sub_node = True
        Else
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Index + 1
            sub_node = False
        End If
        If sub_node = True Then
            ' Every channel matching the removed entry on satellite position, SID, TID and NID is
            ' marked "???", including all duplicates, even if the same channel also appears
            ' elsewhere in the tree.
            For i = 1 To Header.m_ItemCount
                If Channel(i).m_ID.m_SatPosition = ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_SatPosition And Channel(i).m_ID.m_SID = ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_SID And Channel(i).m_ID.m_TID = ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_TID And Channel(i).m_ID.m_NID = ChannelTree(selected_node_folder).m_ChannelsInTree(selected_node_entry).m_NID Then Channel(i).m_ChInTree = "???"
            Next
            ' i becomes the new count and also the new upper bound, because slot 0 is unused.
            i = ChannelTree(selected_node_folder).m_ChannelsCount - 1
            ChannelTree(selected_node_folder).m_ChannelsCount = i
            ' The size is reduced by the folder's own per-channel size, not by the empty-template
            ' value used when adding.
            ChannelTree(selected_node_folder).m_StructSize = ChannelTree(selected_node_folder).m_StructSize - ChannelTree(selected_node_folder).m_StructSizePerChannel
            ' temp(1) serves only as a holder for a new channel array with upper bound i.
            Dim temp(1) As TChannelTreeInfoStruct
            ReDim temp(1).m_ChannelsInTree(i)
            ' Copies slots 0..entry-1 unchanged, then copies the slots after the removed one down
            ' by one; with 5 channels and entry 2, i=4 and items 3..5 move to 2..4.
            System.Array.Copy(ChannelTree(selected_node_folder).m_ChannelsInTree, temp(1).m_ChannelsInTree, selected_node_entry)
            System.Array.Copy(ChannelTree(selected_node_folder).m_ChannelsInTree, selected_node_entry + 1, temp(1).m_ChannelsInTree, selected_node_entry + 0, i + 1 - selected_node_entry)

            ' The folder's array is reallocated at the smaller size and filled back from the
            ' temporary copy.
            ReDim ChannelTree(selected_node_folder).m_ChannelsInTree(i)
            System.Array.Copy(temp(1).m_ChannelsInTree, ChannelTree(selected_node_folder).m_ChannelsInTree, i + 1)
            ' TreeNode_delete is True only while the node is being removed.
            TreeNode_delete = True
            TreeView_ChannelTree.SelectedNode.Remove()
            TreeNode_delete = False

            ' When the last entry was deleted, the selection falls back to the new last one;
            ' deleting entry 4 of 4 selects entry 3.
            If selected_node_entry > i Then selected_node_entry = i
            t_treefolder.Text = ChannelTree(selected_node_folder).m_Caption
            TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1).Nodes(selected_node_entry - 1)
        Else
            ' The folder case uses the same pattern on ChannelTree itself; deleting folder 2 of 3
            ' gives i=2, keeps 0..1 and moves folder 3 to slot 2.
            i = HeaderTree.m_ItemCount - 1
            HeaderTree.m_ItemCount = i
            Dim temp(i) As TChannelTreeInfoStruct
            System.Array.Copy(ChannelTree, temp, selected_node_folder)
            System.Array.Copy(ChannelTree, selected_node_folder + 1, temp, selected_node_folder + 0, i + 1 - selected_node_folder)

            ReDim ChannelTree(i)
            System.Array.Copy(temp, ChannelTree, i + 1)

            TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1).Remove()

            ' After the last folder is deleted, the selection is clamped to the new last folder.
            If selected_node_folder > i Then selected_node_folder = i
            t_treefolder.Text = ChannelTree(selected_node_folder).m_Caption
            TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1)
        End If
        TreeView_ChannelTree.SelectedNode.EnsureVisible()
        HeaderTree.m_FileLength = Convert.ToUInt32(channeltree_FileLength_calc(0))
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString
        l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString()
    End Sub

    ''' <summary>
    ''' Clears the file name box, so the open step runs only when the browse dialog actually
    ''' supplied a name; the previous text is put back afterwards.
    ''' </summary>
    Private Sub bt_OpenExplore_channeltree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_OpenExplore_channeltree.Click
        Dim t_str As String
        t_str = t_FileName_channeltree.Text
        t_FileName_channeltree.Text = ""
        bt_Explore_channeltree_Click(sender, e)
        If t_FileName_channeltree.Text <> "" Then bt_Open_channeltree_Click(sender, e)
        t_FileName_channeltree.Text = t_str
    End Sub

    ''' <summary>
    ''' Lists and properties stay hidden while saving, inside a stat_busy/stat_done pair.
    ''' </summary>
    Private Sub bt_Save_channeltree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Save_channeltree.Click
        stat_busy()
        listview_channel.Hide()
        TreeView_ChannelTree.Hide()
        GroupBox_ChannelProperties.Hide()

        ' Combo indexes 0 to 4 map to group types; any other index, such as -1 for no selection,
        ' leaves the header value unchanged.
        Select Case ComboBox_Group.SelectedIndex
            Case 0
                HeaderTree.m_GroupType = GROUP_TYPE.GT_SAT_NAME
            Case 1
                HeaderTree.m_GroupType = GROUP_TYPE.GT_NETWORK_NAME
            Case 2
                HeaderTree.m_GroupType = GROUP_TYPE.GT_PROV_NAME
            Case 3
                HeaderTree.m_GroupType = GROUP_TYPE.GT_TRANSPONDER
            Case 4
                HeaderTree.m_GroupType = GROUP_TYPE.GT_NONE
        End Select

        ' Sort indexes 0 to 3 map the same way; other indexes keep the current sort type.
        Select Case ComboBox_Sort.SelectedIndex
            Case 0
                HeaderTree.m_SortType = SORT_TYPE.ST_UNSORT
            Case 1
                HeaderTree.m_SortType = SORT_TYPE.ST_CAPTION
            Case 2
                HeaderTree.m_SortType = SORT_TYPE.ST_NUMBER
            Case 3
                HeaderTree.m_SortType = SORT_TYPE.ST_TYPE
        End Select

        SaveChannelTree()

        GroupBox_ChannelProperties.Show()
        TreeView_ChannelTree.Show()
        listview_channel.Show()
        listview_channel.Focus()

        HeaderTree.m_FileLength = Convert.ToUInt32(channeltree_FileLength_calc(0))
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString
        l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
        stat_done()
    End Sub

    ''' <summary>
    ''' Sets the chosen name for a single save run and then restores the name shown before.
    ''' </summary>
    Private Sub bt_SaveExplore_channeltree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_SaveExplore_channeltree.Click
        Dim t_Dialog As Object
        Dim t_str As String
        t_str = t_FileName_channeltree.Text
        t_Dialog = SaveFileDialog3.ShowDialog
        ' ShowDialog returns a DialogResult whose string form is "OK" only on confirmation; a
        ' cancelled dialog or an empty name ends the handler.
        If System.Convert.ToString(t_Dialog) <> "OK" Or Len(SaveFileDialog3.FileName) = 0 Then Exit Sub
        t_FileName_channeltree.Text = SaveFileDialog3.FileName
        bt_Save_channeltree_Click(sender, e)
        t_FileName_channeltree.Text = t_str

    End Sub

    ''' <summary>
    ''' The file name box changes only when the dialog is confirmed with a non-empty name.
    ''' </summary>
    Private Sub bt_Explore_channeltree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Explore_channeltree.Click
        Dim t_Dialog As Object
        t_Dialog = OpenFileDialog3.ShowDialog
        If System.Convert.ToString(t_Dialog) <> "OK" Or Len(OpenFileDialog3.FileName) = 0 Then Exit Sub
        t_FileName_channeltree.Text = OpenFileDialog3.FileName
    End Sub

    ''' <summary>
    ''' Inserts a new folder ahead of the selected folder, or ahead of the selected channel's
    ''' folder; with the root selected it can only create the first folder of an empty tree.
    ''' </summary>
    Private Sub bt_treefolder_add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_treefolder_add.Click
        'Add
        Dim i As Integer
        Dim selected_node_folder As Integer
        If HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC Then
            MsgBox("*Dynamic channel list trees* are *readonly* !" & vbLf & "Arrange allowed only in *favorite channeltrees !")
            Exit Sub
        End If
        On Error Resume Next
        If TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath Then
            ' The tree counts as empty when ChannelTree has only slot 0, the header caption is
            ' blank and there are no items; only then is folder 1 built from the template sizes.
            If ChannelTree.Length < 2 And Len(LTrim(HeaderTree.m_Caption)) = 0 And HeaderTree.m_ItemCount = 0 Then
                stat_busy()
                HeaderTree.m_ItemCount = 1
                ReDim ChannelTree(1)
                ChannelTree(1).m_StructSize = empty_m_StructSize_TreePerFolder
                ChannelTree(1).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
                ChannelTree(1).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
                If Len(LTrim(t_treefolder.Text)) = 0 Then
                    ' Folder captions are kept at exactly 64 characters padded with NULs; Mid also
                    ' cuts longer text down to 64.
                    ChannelTree(1).m_Caption = ("New Folder" & New String(vbNullChar, 64 - Len("New Folder")))
                Else
                    ChannelTree(1).m_Caption = Mid(t_treefolder.Text & New String(vbNullChar, 64), 1, 64)
                End If
                ChannelTree(1).m_ChannelsCount = 0
                ReDim ChannelTree(1).m_ChannelsInTree(0)
                listview_tree_channel_in.Hide()
                DisplayTree(False)
                l_structure_tree.Text = empty_m_StructSize_TreePerFolder
                l_structure_treeperchannel.Text = "/ " & empty_m_StructSize_TreePerChannel
                l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString
                l_Version_Tree.Text = HeaderTree.m_Version.ToString
                l_ID_Tree.Text = "ID:" & HeaderTree.m_ID.ToString
                listview_tree_channel_in.Show()
                listview_tree_channel_in.Focus()
                bt_Add.Enabled = True
                TreeView_ChannelTree.Nodes(0).Expand()
                stat_done()
                Exit Sub
            Else
                t_treefolder.Enabled = False : bt_treefolder_change.Enabled = False : bt_up.Enabled = False : bt_down.Enabled = False : bt_left.Enabled = False : bt_right.Enabled = False : Exit Sub
            End If
        End If
        ' A channel selection inserts at its folder's position; either way the existing folder at
        ' that position moves down.
        If (TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption) Then
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
        Else
            selected_node_folder = TreeView_ChannelTree.SelectedNode.Index + 1
        End If

        ' Same rebuild as deletion in reverse: 3 folders with an insert at 2 give i=4, keep 0..1,
        ' put the new record in slot 2 and move slots 2..3 to 3..4.
        i = HeaderTree.m_ItemCount + 1
        HeaderTree.m_ItemCount = i
        Dim temp(i) As TChannelTreeInfoStruct
        System.Array.Copy(ChannelTree, temp, selected_node_folder)

        ' The new folder starts with an empty channel array.
        ReDim temp(selected_node_folder).m_ChannelsInTree(0)
        temp(selected_node_folder).m_Caption = Mid(t_treefolder.Text & New String(vbNullChar, 64), 1, 64)
        temp(selected_node_folder).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
        temp(selected_node_folder).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
        ' The folder size is taken from the structure label when it holds a positive number;
        ' otherwise the template sizes are used and the labels are reset to them.
        If Int(l_structure_tree.Text) > 0 Then
            temp(selected_node_folder).m_StructSize = Int(l_structure_tree.Text)
        Else
            temp(selected_node_folder).m_StructSize = empty_m_StructSize_TreePerFolder
            temp(selected_node_folder).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
            temp(selected_node_folder).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
            l_structure_tree.Text = empty_m_StructSize_TreePerFolder
            l_structure_treeperchannel.Text = empty_m_StructSize_TreePerChannel
        End If

        System.Array.Copy(ChannelTree, selected_node_folder, temp, selected_node_folder + 1, i - selected_node_folder)

        ReDim ChannelTree(i)
        System.Array.Copy(temp, ChannelTree, i + 1)
        ' -1 da wir den root abziehen
        TreeView_ChannelTree.Nodes(0).Nodes.Add(New TreeNode(ChannelTree(selected_node_folder).m_Caption))

        Dim NewTreeView_Node As TreeNode

        ' As with channels, the node is appended and then moved to index folder-1 so it matches
        ' the array.
        NewTreeView_Node = TreeView_ChannelTree.Nodes(0).Nodes(TreeView_ChannelTree.Nodes(0).Nodes.Count - 1)
        NewTreeView_Node.Remove()
        TreeView_ChannelTree.Nodes(0).Nodes.Insert(selected_node_folder - 1, NewTreeView_Node)

        TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(selected_node_folder - 1)
        TreeView_ChannelTree.SelectedNode.EnsureVisible()
        HeaderTree.m_FileLength = Convert.ToUInt32(channeltree_FileLength_calc(0))
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString
        l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString()
    End Sub

    ''' <summary>
    ''' Renames the folder holding the selection, or the selected folder itself, in both the node
    ''' text and the ChannelTree record, and re-enables the editing buttons.
    ''' </summary>
    Private Sub bt_treefolder_change_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_treefolder_change.Click
        If HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC Then
            MsgBox("*Dynamic channel list trees* are *readonly* !" & vbLf & "Arrange allowed only in *favorite channeltrees !")
            Exit Sub
        End If
        On Error Resume Next
        If TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath Then
            t_treefolder.Enabled = False : bt_treefolder_change.Enabled = False : bt_up.Enabled = False : bt_down.Enabled = False : bt_left.Enabled = False : bt_right.Enabled = False : Exit Sub
        End If
        Dim i As Integer
        If (TreeView_ChannelTree.SelectedNode.Parent.Text <> HeaderTree.m_Caption) Then
            t_treefolder.Enabled = True : bt_treefolder_change.Enabled = True : bt_treefolder_add.Enabled = True
            bt_up.Enabled = True : bt_down.Enabled = True : bt_left.Enabled = True : bt_right.Enabled = True
            TreeView_ChannelTree.SelectedNode.Parent.Text = t_treefolder.Text
            i = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
        Else
            t_treefolder.Enabled = True : bt_treefolder_change.Enabled = True : bt_treefolder_add.Enabled = True
            bt_up.Enabled = True : bt_down.Enabled = True : bt_left.Enabled = True : bt_right.Enabled = True
            TreeView_ChannelTree.SelectedNode.Text = t_treefolder.Text
            i = TreeView_ChannelTree.SelectedNode.Index + 1
        End If
        ' i is the 1-based folder number, and the record keeps the 64-character NUL-padded form
        ' while the node shows the plain text.
        ChannelTree(i).m_Caption = Mid(t_treefolder.Text & New String(vbNullChar, 64), 1, 64)
    End Sub


    ''' <summary>
    ''' Renames the whole tree and derives the two tail fields from the new name.
    ''' </summary>
    Private Sub la_caption_Tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles la_caption_Tree.Click
        Dim t_str As String
        t_str = InputBox("Please input the new name of channellist tree ", "Channel list tree name Changer", l_caption_Tree.Text)
        ' A cancelled InputBox returns an empty string, so the caption is left unchanged.
        If t_str = vbNullString Then Exit Sub
        HeaderTree.m_Caption = Mid(t_str & New String(vbNullChar, 64), 1, 64)
        ' Names shorter than 5 characters get 5 leading NULs so the tail slices below always have
        ' enough characters; m_Caption has already been set without them.
        If Len(t_str) < 5 Then t_str = New String(vbNullChar, 5) & t_str
        ' Both tail fields are 64 characters: the last 4 or 5 characters plus NULs; for "ABC" the
        ' padded string is 5 NULs + "ABC", so Last4 becomes NUL + "ABC".
        HeaderTree.m_Caption_Last4 = Mid(t_str, 1 + Len(t_str) - 4, 4) & New String(vbNullChar, 60)
        HeaderTree.m_Caption_Last5 = Mid(t_str, 1 + Len(t_str) - 5, 5) & New String(vbNullChar, 59)

        ' The label shows the possibly NUL-prefixed string, and DisplayTree then redraws the tree.
        l_caption_Tree.Text = t_str
        DisplayTree(False)
    End Sub

End Class
