' Handles three click events of the editor form that change the loaded channel tree. One rewrites
' the per-folder and per-channel record sizes of every folder and recomputes the file length. The
' other two move the selected folder or channel one place up or down. All three work on the shared
' 1-based ChannelTree array and the HeaderTree header. The move handlers change the array first
' and then move, remove or add the matching node in TreeView_ChannelTree, where folders are
' children of Nodes(0), so array index I2 matches node index I2 - 1.
Imports System.ComponentModel
Imports System.IO.IOException
Imports System.Environment

Partial Public Class form_progedit : Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Asks for a new per-folder size (at least 136) and a new per-channel size (at least 16), then
    ''' applies both to every folder; cancelling either prompt or entering a smaller value returns
    ''' before anything in ChannelTree or HeaderTree changes.
    ''' </summary>
    Private Sub l_structure_changer_Tree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_structure_changer_Tree.Click

        ' Failing statements are skipped from here on, and Err.Number keeps the error until it is
        ' cleared, so the later Err.Number tests see any failure raised earlier in this handler.
        On Error Resume Next
        Dim a As Integer
        Dim Answer, Answer1, msg As String
        ' The per-folder label is refreshed from folder 1 only when folder 1 already has both
        ' sizes; otherwise the label keeps its previous text.
        If (Int(ChannelTree(1).m_StructSize) > 0) And (Int(ChannelTree(1).m_StructSizePerChannel) > 0) Then
            If Err.Number = 0 Then
                l_structure_tree.Text = ChannelTree(1).m_StructSizePerFolder.ToString
                msg = "Channel Tree Structure (per folder)" & "-> " & ChannelTree(1).m_StructSizePerFolder.ToString & " <- is active" & vbLf
            Else
                msg = "Channel Tree Structure (per folder)" & "-> " & Str(empty_m_StructSize_TreePerFolder) & " <- is active" & vbLf
            End If
        Else
            msg = "Channel Tree Structure (per folder)" & "-> " & Str(empty_m_StructSize_TreePerFolder) & " <- is active" & vbLf
        End If
        ' The label text is the prompt's default, so pressing OK unchanged reapplies the current
        ' size; an empty result, as Cancel gives, ends the handler.
        Answer = InputBox(vbLf & "136 for ProgDVB ChannelList.tree 4.53 - 5.xx" & vbLf & _
            "Please input the new structure setting:", _
            "ProgEdit - Structure Changer for channellist tree", l_structure_tree.Text, _
            -1, -1)
        If Answer = "" Then
            Exit Sub
        Else
            ' Str2Int's result is stored back in a String and turned into a number by Int at each
            ' use; 135 or less is refused.
            Answer = Str2Int(Answer)
            If (Int(Answer) < 136) Then
                MsgBox("Your input : -> " & Answer & " <- is not valid." & vbLf & "Only digits are allowed and must in minimum 136 or bigger !", vbOKOnly + vbInformation, "ProgEdit - Structure Changer for channellist.tree")
                Exit Sub
            End If
        End If
        ' Same refresh for the per-channel label, here guarded only by folder 1's total size.
        If (Int(ChannelTree(1).m_StructSize) > 0) Then
            If Err.Number = 0 Then
                l_structure_treeperchannel.Text = ChannelTree(1).m_StructSizePerChannel.ToString
                msg = "Channel Tree Structure (per channel)" & "-> " & ChannelTree(1).m_StructSizePerChannel.ToString & " <- is active" & vbLf
            Else
                msg = "Channel Tree Structure (per channel)" & "-> " & Str(empty_m_StructSize_TreePerChannel) & " <- is active" & vbLf
            End If
        Else
            msg = "Channel Tree Structure (per channel)" & "-> " & Str(empty_m_StructSize_TreePerChannel) & " <- is active" & vbLf
        End If
        ' The per-channel prompt defaults to the per-channel label, the same way the per-folder
        ' prompt does.
        Answer1 = InputBox(vbLf & "16 for ProgDVB ChannelList.tree 4.53 - 4.69" & vbLf & _
                   "29 for ProgDVB ChannelList.tree 4.70 - 4.82" & vbLf & _
                   "33 for ProgDVB ChannelList.tree 4.83 - 5.xx" & vbLf & _
                   "Please input the new structure setting:", _
               "ProgEdit - HeaderSize Changer for channellist.tree", l_structure_treeperchannel.Text, _
               -1, -1)
        If Answer1 = "" Then
            Exit Sub
        Else
            Answer1 = Str2Int(Answer1)
            ' Values below 16 are refused, and nothing has been changed yet at this point.
            If (Int(Answer1) < 16) Then
                MsgBox("Your input : -> " & Answer1 & " <- is not valid." & vbLf & "Only digits are allowed and must in minimum 16 or bigger !", vbOKOnly + vbInformation, "ProgEdit - Structure Changer for channellist.tree")
                Exit Sub
            End If
        End If
        ' Folder sizes are rewritten only when both tests pass; a is still 0 here, so the second
        ' test reads element 0 of ChannelTree.
        If ((Int(ChannelTree(1).m_StructSize) > -1) And (Int(ChannelTree(a).m_ChannelsCount) > -1)) Then
            ' Both branches do the same rewrite; the first switches error handling back on, so a
            ' failing conversion raises an exception instead of being skipped.
            If Err.Number = 0 Then 'This is when m_StructSize and m_StructSizePerChannel is exist from the beginning
                On Error GoTo 0
                ' The file length starts as header size plus the new per-folder size times
                ' folder count. Example: header 100, 136 per folder, 2 folders gives 372.
                HeaderTree.m_FileLength = Convert.ToUInt32(Convert.ToInt16(HeaderTree.m_HeaderSize) + (Int(Answer) * Convert.ToInt32(HeaderTree.m_ItemCount)))
                ' Each folder's total size becomes per-folder plus per-channel times its channel
                ' count. Example: per-folder 136, per-channel 33, folders of 3 and 5 channels give
                ' 235 and 301, and header 100 grows to 100 + 272 + 99 + 165 = 636, the header plus
                ' both folder sizes.
                For a = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                    ChannelTree(a).m_StructSize = Int(Answer) + (Int(Answer1) * Int(ChannelTree(a).m_ChannelsCount))
                    ChannelTree(a).m_StructSizePerFolder = Int(Answer)
                    ChannelTree(a).m_StructSizePerChannel = Int(Answer1)
                    ' ChannelTree(1).m_StructSizePerChannel was set to Answer1 on the first pass,
                    ' so every pass adds Answer1 times that folder's channel count.
                    HeaderTree.m_FileLength = Convert.ToUInt32(Convert.ToInt32(HeaderTree.m_FileLength) + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(a).m_ChannelsCount))
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next a
                l_structure_tree.Text = Int(Answer)
                empty_m_StructSize_TreePerFolder = Int(Answer)    'Remember the input to be use for same structure edits
                l_structure_treeperchannel.Text = "/ " & Answer1
                empty_m_StructSize_TreePerChannel = Int(Answer1)    'Remember the input to be use for same structure edits
            Else
                ' Same rewrite, still under Resume Next, so a statement that fails is passed over
                ' and the loop goes on with the next one.
                HeaderTree.m_FileLength = Convert.ToUInt32(Convert.ToInt16(HeaderTree.m_HeaderSize) + (Int(Answer) * Convert.ToInt32(HeaderTree.m_ItemCount)))
                For a = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                    ChannelTree(a).m_StructSize = Int(Answer) + (Int(Answer1) * Int(ChannelTree(a).m_ChannelsCount))
                    ChannelTree(a).m_StructSizePerFolder = Int(Answer)
                    ChannelTree(a).m_StructSizePerChannel = Int(Answer1)
                    HeaderTree.m_FileLength = Convert.ToUInt32(Convert.ToInt32(HeaderTree.m_FileLength) + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(a).m_ChannelsCount))
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next a
                l_structure_tree.Text = Int(Answer)
                empty_m_StructSize_TreePerFolder = Int(Answer)    'Remember the input to be use for same structure edits
                l_structure_treeperchannel.Text = "/ " & Answer1
                empty_m_StructSize_TreePerChannel = Int(Answer1)    'Remember the input to be use for same structure edits
            End If
        Else
            ' Here ChannelTree and HeaderTree keep their old sizes; only the labels and the stored
            ' inputs change.
            l_structure_tree.Text = Int(Answer)
            empty_m_StructSize_TreePerFolder = Int(Answer)    'Remember the input to be use for same structure edits
            l_structure_treeperchannel.Text = "/ " & Answer1
            empty_m_StructSize_TreePerChannel = Int(Answer1)    'Remember the input to be use for same structure edits
        End If

    End Sub
    ' ----------------------------------------------------------------------------------------
    Private Sub bt_up_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_up.Click
        ' ----------------------------------------------------------------------------------------

        Dim I2, IC As Integer
        ' I2 is the 1-based folder index, IC the 1-based channel index inside that folder;
        ' ChannelSelected says which kind of node is being moved.
        Dim ChannelSelected As Boolean

        ' Dynamic lists only get a message; the EnsureVisible call at the end still runs.
        If (HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC) Then
            MsgBox("*Dynamic channel list trees* are *readonly* !" & _
                vbLf & "Arrange allowed only in *favorite channeltrees !")
        Else

            'root name checking ---
            If (TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath) Then
                ' The root has no parent and its full path is its own text; selecting it disables
                ' the folder edit box and all four move buttons and moves nothing.
                t_treefolder.Enabled = False
                bt_treefolder_change.Enabled = False
                bt_up.Enabled = False
                bt_down.Enabled = False
                bt_left.Enabled = False
                bt_right.Enabled = False
                Exit Sub
            End If
            '------------------------

            If Not (TreeView_ChannelTree.SelectedNode.Parent.Text = HeaderTree.m_Caption) Then
                ' A node whose parent is not titled with the list caption is treated as a channel,
                ' because folders hang directly under the root, whose text is the caption.
                I2 = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
                ' The index goes through a string and back to Integer, which yields the same
                ' number.
                IC = Convert.ToString(TreeView_ChannelTree.SelectedNode.Index + 1)
                ChannelSelected = True
            Else
                I2 = TreeView_ChannelTree.SelectedNode.Index + 1
                ChannelSelected = False
            End If
            ' A helper whose slot 1 serves as the third place in each swap, since ChannelTree and
            ' the channel arrays are used from index 1.
            Dim ChannelTreeHelp(1) As TChannelTreeInfoStruct
            If ChannelSelected Then

                ' Swap with the channel above: slot IC - 1 goes to the helper, slot IC moves up,
                ' and the helper fills slot IC.
                If (IC > 1) Then
                    ReDim ChannelTreeHelp(1).m_ChannelsInTree(1)
                    Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC - 1, ChannelTreeHelp(1).m_ChannelsInTree, 1, 1)
                    Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC, ChannelTree(I2).m_ChannelsInTree, IC - 1, 1)
                    Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, 1, ChannelTree(I2).m_ChannelsInTree, IC, 1)
                    ' Nodes(IC - 2) is the node above; the block after this If then moves the
                    ' original node, still at IC - 1, into that place.
                    TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 2)
                ElseIf (IC = 1) Then
                    ' The first channel of a folder moves to the end of the previous folder; in
                    ' folder 1 nothing moves.
                    If (TreeView_ChannelTree.SelectedNode.Parent.Index + 1 > 1) And (I2 > 1) Then
                        Dim TempString As String
                        Dim tmp As Integer
                        Dim ChannelTreeHelp1(1) As TChannelTreeInfoStruct
                        TempString = TreeView_ChannelTree.SelectedNode.Text
                        ' tmp is the source folder's new count. ReDim without Preserve empties the
                        ' array, so the remaining channels are staged in the helper before the
                        ' rebuild.
                        tmp = ChannelTree(I2).m_ChannelsCount - 1
                        ChannelTree(I2).m_ChannelsCount = tmp
                        ' The source folder's m_StructSize drops by one per-channel record for
                        ' the removed channel.
                        ChannelTree(I2).m_StructSize -= ChannelTree(I2).m_StructSizePerChannel
                        ReDim ChannelTreeHelp(1).m_ChannelsInTree(tmp)

                        ReDim ChannelTreeHelp1(1).m_ChannelsInTree(1)


                        ' The moving channel from slot 1 goes to ChannelTreeHelp1; the channels
                        ' after it, slots 2 to tmp + 1, go to helper slots 1 to tmp.
                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC, ChannelTreeHelp1(1).m_ChannelsInTree, 1, 1)


                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC + 1, ChannelTreeHelp(1).m_ChannelsInTree, 1, tmp)
                        ReDim ChannelTree(I2).m_ChannelsInTree(tmp)

                        ' tmp + 1 elements are copied from index 0, so the helper's unfilled slot
                        ' 0 becomes slot 0 of the rebuilt array.
                        Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, ChannelTree(I2).m_ChannelsInTree, tmp + 1)
                        TreeView_ChannelTree.SelectedNode.Remove()
                        ' The target is now the previous folder; its current channels are staged
                        ' in the helper before its array is rebuilt one slot larger.
                        I2 = I2 - 1
                        IC = 1
                        tmp = ChannelTree(I2).m_ChannelsCount
                        ReDim ChannelTreeHelp(1).m_ChannelsInTree(tmp)
                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, ChannelTreeHelp(1).m_ChannelsInTree, tmp + 1)
                        ' Example: a target holding X and Y with count 2 gets count 3, keeps X and
                        ' Y in slots 1 and 2, and receives the moved channel in slot 3.
                        tmp = ChannelTree(I2).m_ChannelsCount + 1
                        ChannelTree(I2).m_ChannelsCount = tmp
                        ' The source lost one per-channel record and the target gains one. The
                        ' file length is not touched, which keeps the total right when both
                        ' folders share one per-channel size, as the structure changer sets.
                        ChannelTree(I2).m_StructSize += ChannelTree(I2).m_StructSizePerChannel
                        ReDim ChannelTree(I2).m_ChannelsInTree(tmp)

                        Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, 1, ChannelTree(I2).m_ChannelsInTree, 1, tmp - 1)
                        Array.Copy(ChannelTreeHelp1(1).m_ChannelsInTree, 1, ChannelTree(I2).m_ChannelsInTree, tmp, 1)
                        '-------------Add a Node
                        TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Add(New TreeNode(TempString))
                        ' The new node is last, at index tmp - 1, matching array slot tmp. Exit
                        ' Sub skips the node-moving block below, because the node was already
                        ' removed and added here.
                        TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(tmp - 1)
                        TreeView_ChannelTree.SelectedNode.EnsureVisible()
                        TreeView_ChannelTree.SelectedNode.Expand()
                        Exit Sub
                    End If

                End If
            Else
                ' Whole folder records trade places with the one above, using a freshly sized
                ' helper.
                If (I2 > 1) Then
                    ReDim ChannelTreeHelp(1)
                    Array.Copy(ChannelTree, I2 - 1, ChannelTreeHelp, 1, 1)
                    Array.Copy(ChannelTree, I2, ChannelTree, I2 - 1, 1)
                    Array.Copy(ChannelTreeHelp, 1, ChannelTree, I2, 1)
                    TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                End If
            End If

            ' The tree view is changed only after the array, and node positions still follow the
            ' old indexes when they are read here.
            If Not (ChannelSelected) Then
                If (I2 > 1) Then
                    Dim SourceNode As TreeNode
                    Dim DestinationNode As TreeNode
                    ' Source and destination are the same node. Removing it at I2 - 1 and
                    ' inserting it at I2 - 2 moves it up one place. Example: F1, F2, F3 with F2
                    ' selected become F2, F1, F3.
                    SourceNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                    DestinationNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                    TreeView_ChannelTree.Nodes(0).Nodes.Remove(DestinationNode)
                    TreeView_ChannelTree.Nodes(0).Nodes.Insert(I2 - 2, DestinationNode)
                    TreeView_ChannelTree.SelectedNode = SourceNode
                End If
            Else
                If (IC > 1) Then
                    Dim SourceNode As TreeNode
                    Dim DestinationNode As TreeNode
                    ' The same remove-and-insert step for a channel node inside folder I2, from
                    ' position IC - 1 to IC - 2.
                    SourceNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 1)
                    DestinationNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 1)
                    DestinationNode.Remove()
                    TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Insert(IC - 2, DestinationNode)
                    TreeView_ChannelTree.SelectedNode = SourceNode
                End If
            End If
        End If


        ' Runs in every case that does not exit early, including the dynamic-list message and
        ' moves refused at the top.
        TreeView_ChannelTree.SelectedNode.EnsureVisible()
    End Sub
    ' ----------------------------------------------------------------------------------------
    Private Sub bt_down_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_down.Click
        ' ----------------------------------------------------------------------------------------

        Dim I2, IC As Integer
        ' Works like bt_up_Click in reverse. A channel moves one place down or, if it is last, to
        ' the front of the next folder. A folder swaps with the one below.
        Dim ChannelSelected As Boolean

        If (HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC) Then
            MsgBox("*Dynamic channel list trees* are *readonly* !" & _
                vbLf & "Arrange allowed only in *favorite channeltrees !")
        Else

            ' Unlike moving up, errors are skipped from here on, so a failing statement is passed
            ' over and the handler carries on.
            On Error Resume Next
            'root name checking ---
            If (TreeView_ChannelTree.SelectedNode.Parent Is Nothing And TreeView_ChannelTree.SelectedNode.Text = TreeView_ChannelTree.SelectedNode.FullPath) Then
                t_treefolder.Enabled = False
                bt_treefolder_change.Enabled = False
                bt_up.Enabled = False
                bt_down.Enabled = False
                bt_left.Enabled = False
                bt_right.Enabled = False
                Exit Sub
            End If
            '------------------------

            If Not (TreeView_ChannelTree.SelectedNode.Parent.Text = HeaderTree.m_Caption) Then
                I2 = TreeView_ChannelTree.SelectedNode.Parent.Index + 1
                IC = Convert.ToString(TreeView_ChannelTree.SelectedNode.Index + 1)
                ChannelSelected = True
            Else
                I2 = TreeView_ChannelTree.SelectedNode.Index + 1
                ChannelSelected = False
            End If
            Dim ChannelTreeHelp(1) As TChannelTreeInfoStruct
            If ChannelSelected Then

                ' Swap with the channel below: slot IC goes to the helper, slot IC + 1 moves into
                ' IC, and the helper fills IC + 1.
                If (IC < ChannelTree(I2).m_ChannelsCount) Then
                    ReDim ChannelTreeHelp(1).m_ChannelsInTree(1)
                    Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC, ChannelTreeHelp(1).m_ChannelsInTree, 1, 1)
                    Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC + 1, ChannelTree(I2).m_ChannelsInTree, IC, 1)
                    Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, 1, ChannelTree(I2).m_ChannelsInTree, IC + 1, 1)
                    ' This selection is replaced later, when the block after this If selects the
                    ' moved node.
                    TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 2)
                ElseIf (IC = ChannelTree(I2).m_ChannelsCount) Then

                    ' The last channel of any folder except the last folder moves to the start of
                    ' the next folder.
                    If (TreeView_ChannelTree.SelectedNode.Parent.Index + 1 < Convert.ToInt32(HeaderTree.m_ItemCount)) Then
                        Dim TempString As String
                        Dim tmp As Integer
                        Dim ChannelTreeHelp1(1) As TChannelTreeInfoStruct
                        TempString = TreeView_ChannelTree.SelectedNode.Text
                        tmp = ChannelTree(I2).m_ChannelsCount - 1
                        ChannelTree(I2).m_ChannelsCount = tmp
                        ChannelTree(I2).m_StructSize -= ChannelTree(I2).m_StructSizePerChannel
                        ReDim ChannelTreeHelp(1).m_ChannelsInTree(tmp)

                        ReDim ChannelTreeHelp1(1).m_ChannelsInTree(1)


                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, IC, ChannelTreeHelp1(1).m_ChannelsInTree, 1, 1)


                        ' The moving channel is the last one, so slots 1 to tmp, all the channels
                        ' before it, are staged unchanged.
                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, 1, ChannelTreeHelp(1).m_ChannelsInTree, 1, tmp)
                        ReDim ChannelTree(I2).m_ChannelsInTree(tmp)

                        Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, ChannelTree(I2).m_ChannelsInTree, tmp + 1)
                        TreeView_ChannelTree.SelectedNode.Remove()
                        ' The target is now the next folder; its channels are staged before its
                        ' array grows by one.
                        I2 = I2 + 1
                        IC = 1
                        tmp = ChannelTree(I2).m_ChannelsCount
                        ReDim ChannelTreeHelp(1).m_ChannelsInTree(tmp)
                        Array.Copy(ChannelTree(I2).m_ChannelsInTree, ChannelTreeHelp(1).m_ChannelsInTree, tmp + 1)
                        tmp = ChannelTree(I2).m_ChannelsCount + 1
                        ChannelTree(I2).m_ChannelsCount = tmp
                        ChannelTree(I2).m_StructSize += ChannelTree(I2).m_StructSizePerChannel
                        ReDim ChannelTree(I2).m_ChannelsInTree(tmp)

                        ' Two elements are copied from index 0: the helper's unfilled slot 0 and
                        ' the moved channel into slot 1. The old channels then fill slots 2 to
                        ' tmp. Example: a target holding X and Y becomes moved, X, Y.
                        Array.Copy(ChannelTreeHelp1(1).m_ChannelsInTree, ChannelTree(I2).m_ChannelsInTree, 2)
                        Array.Copy(ChannelTreeHelp(1).m_ChannelsInTree, 1, ChannelTree(I2).m_ChannelsInTree, IC + 1, tmp - 1)

                        '-------------Add a Node
                        TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Add(New TreeNode(TempString))
                        ' Nodes.Add only appends, so the new node is taken from the end and
                        ' reinserted at index 0 to match array slot 1.
                        Dim DestinationNode As TreeNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Count - 1)
                        DestinationNode.Remove()
                        TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Insert(0, DestinationNode)
                        TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(0)
                        'Move down one or more nodes.
                        TreeView_ChannelTree.SelectedNode.EnsureVisible()
                        TreeView_ChannelTree.SelectedNode.Expand()
                        Exit Sub
                    End If
                End If
            Else
                ' Folder records swap with the one below unless the last folder is selected.
                If (I2 < Convert.ToInt32(HeaderTree.m_ItemCount)) Then
                    ReDim ChannelTreeHelp(1)
                    Array.Copy(ChannelTree, I2, ChannelTreeHelp, 1, 1)
                    Array.Copy(ChannelTree, I2 + 1, ChannelTree, I2, 1)
                    Array.Copy(ChannelTreeHelp, 1, ChannelTree, I2 + 1, 1)
                    TreeView_ChannelTree.SelectedNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                End If
            End If
            If Not (ChannelSelected) Then
                If (I2 < Convert.ToInt32(HeaderTree.m_ItemCount)) Then
                    Dim SourceNode As TreeNode
                    Dim DestinationNode As TreeNode
                    ' Removing the node at I2 - 1 and inserting it at I2 moves it down one place.
                    ' Example: F1, F2, F3 with F1 selected (I2 = 1) become F2, F1, F3.
                    SourceNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                    DestinationNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1)
                    TreeView_ChannelTree.Nodes(0).Nodes.Remove(DestinationNode)
                    TreeView_ChannelTree.Nodes(0).Nodes.Insert(I2, DestinationNode)
                    'Move down one or more nodes.
                    TreeView_ChannelTree.SelectedNode = SourceNode
                End If
            Else
                If (IC < ChannelTree(I2).m_ChannelsCount) Then
                    Dim SourceNode As TreeNode
                    Dim DestinationNode As TreeNode
                    ' The same step for a channel node, from position IC - 1 to IC within folder
                    ' I2.
                    SourceNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 1)
                    DestinationNode = TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes(IC - 1)
                    DestinationNode.Remove()
                    TreeView_ChannelTree.Nodes(0).Nodes(I2 - 1).Nodes.Insert(IC, DestinationNode)
                    'Move down one or more nodes.
                    TreeView_ChannelTree.SelectedNode = SourceNode
                End If
            End If
        End If


        ' Reached unless the cross-folder move exited early, so a refused move at the bottom still
        ' scrolls to the selection.
        TreeView_ChannelTree.SelectedNode.EnsureVisible()
    End Sub
End Class 'form_progedit
