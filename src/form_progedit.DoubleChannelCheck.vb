' Finds channels in the 1-based Channel array that share SID, TID, NID and device type. For each
' such pair it either records the pair in ChannelError for display, or removes the later copy and
' can first fill that copy's values into the kept channel's empty fields. It also rebuilds
' TreeView_ChannelTree from the 1-based ChannelTree folders, matching each tree entry back to a
' Channel by satellite position, SID, TID and NID. Both methods share form-level state with the
' rest of the class: the Header and HeaderTree counts, the Channel, ChannelTree and ChannelError
' arrays, and the flag channellist2channeltree_different, which the duplicate check resets and the
' tree rebuild sets when an entry has no matching channel.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region "Auto: No Changes: Get List of all Double Channel"
    ''' <summary>
    ''' Compares every pair (i, ii) with i &lt; ii, so the earlier channel is always the one kept or
    ''' shown on the left. When delete_channels is True, each match is removed at once and no pair
    ''' is recorded, so the run ends in the no-duplicates branch. When it is False, every match is
    ''' recorded and the list is left unchanged. The method returns False only when pairs were
    ''' recorded; every other path, including a failed guard, returns the default Nothing of its
    ''' undeclared Object return type.
    ''' </summary>
    Public Function Check_channellist4Double(ByVal delete_channels As Boolean)
        Dim i, ii As Integer
        Dim ind_err As Integer
        ' Skips all work once an earlier run has set nothing_has_been_changed; only a run that
        ' records no pairs sets it.
        If nothing_has_been_changed = False Then
            If Convert.ToInt32(Header.m_ItemCount) >= 1 Then
                ' The button is hidden before the option check, so it stays hidden when
                ' dblChannelCheckbox is unticked; only a run that records no pairs shows it again.
                If bt_auto_no.Visible = True Then bt_auto_no.Visible = False
                If dblChannelCheckbox.Checked = True Then
                    ' Gives room for pairs at indices 1..100000, with index 0 unused; the
                    ' recording branch grows the array past that, and the end of the method trims
                    ' it to the count found.
                    ReDim ChannelError(100000)
                    channellist2channeltree_different = False
                    DoubleAreInside = False
                    stat_checkdouble()
                    ' ind_err counts the recorded pairs and is also the 1-based index of the last
                    ' pair written.
                    ind_err = 0
                    ' VB evaluates both For limits once, so after deletions i and ii can run past
                    ' the reduced Header.m_ItemCount; the range test inside and the test before
                    ' the progress update make those extra iterations do nothing.
                    For i = 1 To Convert.ToInt32(Header.m_ItemCount)
                        For ii = i + 1 To Convert.ToInt32(Header.m_ItemCount)
                            ' This test is needed because the inner limit was fixed when the loop
                            ' began: with 5 channels and one deletion, ii still reaches 5 while
                            ' only 4 remain, and this test skips index 5.
                            If (ii > i And ii <= Convert.ToInt32(Header.m_ItemCount)) Then
                                ' Two entries count as duplicates only when SID, TID, NID and
                                ' device type all agree; LNB, frequency, PCR and satellite
                                ' position are not compared.
                                If Convert.ToInt32(Channel(i).m_ID.m_SID) = Convert.ToInt32(Channel(ii).m_ID.m_SID) And _
                                    Convert.ToInt32(Channel(i).m_ID.m_TID) = Convert.ToInt32(Channel(ii).m_ID.m_TID) And _
                                    Convert.ToInt32(Channel(i).m_ID.m_NID) = Convert.ToInt32(Channel(ii).m_ID.m_NID) And _
                                    Convert.ToInt32(Channel(i).m_DeviceID_m_Type) = Convert.ToInt32(Channel(ii).m_DeviceID_m_Type) Then
                                    If delete_channels = True Then

                                        ' A value is copied from the removed entry only when the
                                        ' kept channel has zero or an empty string and the removed
                                        ' one has a positive number or a non-empty string. Values
                                        ' already set in Channel(i) are therefore kept.
                                        If overwremptyvaluesCheckbox.Checked = True Then

                                            If Convert.ToInt16(Channel(i).m_PMT_PID) = 0 And Convert.ToInt16(Channel(ii).m_PMT_PID) > 0 Then
                                                Channel(i).m_PMT_PID = Channel(ii).m_PMT_PID
                                            End If
                                            If Convert.ToInt16(Channel(i).m_VideoPid) = 0 And Convert.ToInt16(Channel(ii).m_VideoPid) > 0 Then
                                                Channel(i).m_VideoPid = Channel(ii).m_VideoPid
                                            End If
                                            If Convert.ToInt16(Channel(i).m_ID.m_PCR) = 0 And Convert.ToInt16(Channel(ii).m_ID.m_PCR) > 0 Then
                                                Channel(i).m_ID.m_PCR = Channel(ii).m_ID.m_PCR
                                            End If
                                            If Convert.ToInt16(Channel(i).m_AC3_PID) = 0 And Convert.ToInt16(Channel(ii).m_AC3_PID) > 0 Then
                                                Channel(i).m_AC3_PID = Channel(ii).m_AC3_PID
                                            End If
                                            If Convert.ToInt16(Channel(i).m_TeletextPid) = 0 And Convert.ToInt16(Channel(ii).m_TeletextPid) > 0 Then
                                                Channel(i).m_TeletextPid = Channel(ii).m_TeletextPid
                                            End If
                                            If Convert.ToInt16(Channel(i).m_ECM_PID) = 0 And Convert.ToInt16(Channel(ii).m_ECM_PID) > 0 Then
                                                Channel(i).m_ECM_PID = Channel(ii).m_ECM_PID
                                            End If
                                            If Len(Channel(i).m_Caption) = 0 And Len(Channel(ii).m_Caption) > 0 Then
                                                Channel(i).m_Caption = Channel(ii).m_Caption
                                            End If
                                            If Len(Channel(i).m_ServiceLabel) = 0 And Len(Channel(ii).m_ServiceLabel) > 0 Then
                                                Channel(i).m_ServiceLabel = Channel(ii).m_ServiceLabel
                                            End If
                                            If Len(Channel(i).m_ProviderLabel) = 0 And Len(Channel(ii).m_ProviderLabel) > 0 Then
                                                Channel(i).m_ProviderLabel = Channel(ii).m_ProviderLabel
                                            End If
                                            If Len(Channel(i).m_NetworkName) = 0 And Len(Channel(ii).m_NetworkName) > 0 Then
                                                Channel(i).m_NetworkName = Channel(ii).m_NetworkName
                                            End If
                                            If Convert.ToInt32(Channel(i).m_Qam) = 0 And Convert.ToInt32(Channel(ii).m_Qam) > 0 Then
                                                Channel(i).m_Qam = Channel(ii).m_Qam
                                            End If
                                            ' Boolean flags are combined as an OR: True on the
                                            ' removed entry sets it on the kept channel, while
                                            ' False never clears it.
                                            If Channel(ii).m_IsCanUpdate = True Then
                                                Channel(i).m_IsCanUpdate = Channel(ii).m_IsCanUpdate
                                            End If

                                            If Convert.ToInt16(Channel(i).m_ServiceStatus) = 0 And Convert.ToInt16(Channel(ii).m_ServiceStatus) > 0 Then
                                                Channel(i).m_ServiceStatus = Channel(ii).m_ServiceStatus
                                            End If
                                            If Channel(ii).m_bAdultChannel = True Then
                                                Channel(i).m_bAdultChannel = Channel(ii).m_bAdultChannel
                                            End If
                                            If Channel(ii).m_bIsAvcVideo = True Then
                                                Channel(i).m_bIsAvcVideo = Channel(ii).m_bIsAvcVideo
                                            End If
                                            If Channel(ii).m_bIsDVB_S2 = True Then
                                                Channel(i).m_bIsDVB_S2 = Channel(ii).m_bIsDVB_S2
                                            End If

                                            If Convert.ToInt16(Channel(i).m_ID.m_SatPosition) = 0 And Convert.ToInt16(Channel(ii).m_ID.m_SatPosition) > 0 Then
                                                Channel(i).m_ID.m_SatPosition = Channel(ii).m_ID.m_SatPosition
                                            End If
                                            If Convert.ToInt32(Channel(i).m_DeviceID_m_SubID) = 0 And Convert.ToInt32(Channel(ii).m_DeviceID_m_SubID) > 0 Then
                                                Channel(i).m_DeviceID_m_SubID = Channel(ii).m_DeviceID_m_SubID
                                            End If
                                            If Len(Channel(i).m_DeviceID_m_DllID) = 0 And Len(Channel(ii).m_DeviceID_m_DllID) > 0 Then
                                                Channel(i).m_DeviceID_m_DllID = Channel(ii).m_DeviceID_m_DllID
                                            End If
                                        End If

                                        ' Removes entry ii by shifting entries ii+1..count down
                                        ' one slot; for example, with count 5 and ii = 2,
                                        ' Array.Copy moves entries 3, 4 and 5 into slots 2, 3 and
                                        ' 4. When ii is the last entry nothing moves, and lowering
                                        ' the count alone drops it. The old last slot keeps a
                                        ' stale copy until the ReDim after the loops trims it.
                                        If Convert.ToInt32(Header.m_ItemCount) > (ii) Then
                                            Array.Copy(Channel, ii + 1, Channel, ii, Convert.ToInt32(Header.m_ItemCount) - ii)
                                        End If
                                        Header.m_ItemCount = Convert.ToUInt32(Convert.ToInt32(Header.m_ItemCount) - 1)

                                        ' The file length is the header size plus one record size
                                        ' per item, taking Channel(1)'s size for every record; a
                                        ' header of 100 with 4 records of 50 gives 300. At least
                                        ' one channel always remains, because a deletion needs two
                                        ' matching entries.
                                        Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize)
                                        ' Steps ii back so that, after Next, it revisits the same
                                        ' slot, which now holds the entry shifted down from ii+1;
                                        ' without this, that entry would never be compared with
                                        ' Channel(i).
                                        ii = ii - 1
                                        channellist2channeltree_different = False
                                        DoubleAreInside = False
                                    Else
                                        ind_err = ind_err + 1
                                        ' Past the initial size the array grows by one slot per
                                        ' new pair.
                                        If ind_err > 99999 Then
                                            ReDim Preserve ChannelError(ind_err)
                                        End If
                                        ' The left side is always the earlier index i and the
                                        ' right side the later index ii; the stored numbers are
                                        ' 1-based positions in the list as it stood during the
                                        ' scan.
                                        ChannelError(ind_err).m_Caption_Left = Channel(i).m_Caption
                                        ChannelError(ind_err).m_Number_Left = i
                                        ChannelError(ind_err).m_LNB_Left = Channel(i).m_ID.m_LNB
                                        ChannelError(ind_err).m_Freq_Left = Channel(i).m_ID.m_Freq
                                        ChannelError(ind_err).m_SID_Left = Channel(i).m_ID.m_SID
                                        ChannelError(ind_err).m_TID_Left = Channel(i).m_ID.m_TID
                                        ChannelError(ind_err).m_NID_Left = Channel(i).m_ID.m_NID
                                        ChannelError(ind_err).m_PCR_Left = Channel(i).m_ID.m_PCR

                                        ChannelError(ind_err).m_Caption_Right = Channel(ii).m_Caption
                                        ChannelError(ind_err).m_Number_Right = ii
                                        ChannelError(ind_err).m_LNB_Right = Channel(ii).m_ID.m_LNB
                                        ChannelError(ind_err).m_Freq_Right = Channel(ii).m_ID.m_Freq
                                        ChannelError(ind_err).m_SID_Right = Channel(ii).m_ID.m_SID
                                        ChannelError(ind_err).m_TID_Right = Channel(ii).m_ID.m_TID
                                        ChannelError(ind_err).m_NID_Right = Channel(ii).m_ID.m_NID
                                        ChannelError(ind_err).m_PCR_Right = Channel(ii).m_ID.m_PCR

                                        channellist2channeltree_different = True
                                        DoubleAreInside = True
                                    End If
                                End If
                            End If
                        Next
                        ' Progress is shown every 500 outer iterations, and only while i is within
                        ' the current count; the position shown is the header size plus i record
                        ' sizes.
                        If i < Convert.ToInt32(Header.m_ItemCount) Then
                            If (i Mod 500) = 0 Then
                                lbl_Items.Text = (i)
                                l_fileposition.Text = "/ " & Convert.ToString(Convert.ToInt32(Header.m_HeaderSize) + Channel(1).m_StructSize * (i))
                                l_fileposition.Refresh()
                                lbl_Items.Refresh()
                            End If
                        End If
                    Next
                    ' Trims Channel so its upper bound equals the new count, which drops the stale
                    ' tail slots left by the shifts; index 0 stays unused.
                    ReDim Preserve Channel(Convert.ToInt32(Header.m_ItemCount))
                    ' Trims ChannelError to the pairs found; with no pairs, ind_err is 0 and only
                    ' the unused index 0 remains.
                    ReDim Preserve ChannelError(ind_err)
                    lbl_Items.Text = Convert.ToString(Convert.ToInt32(Header.m_ItemCount))
                    ' The length is recomputed once more from the final count, so the displayed
                    ' position matches the trimmed list.
                    Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize)
                    l_fileposition.Text = "/ " & Convert.ToString(Convert.ToInt32(Header.m_FileLength))
                    l_fileposition.Refresh()
                    lbl_Items.Refresh()
                    ' A recorded pair sets both flags, and that leads to the warning and the error
                    ' list below.
                    If channellist2channeltree_different = True Or DoubleAreInside = True Then
                        MsgBox("You have channels which have the same:" & Chr(10) & _
                                "LNB, frequency, SID, TID, NID and PCR !" & Chr(10) & _
                                "Please note this senders and correct it" & Chr(10) & _
                                "manually before you proceed with other changes!" & Chr(10) & _
                                Chr(10) & "Please check the *channel error list* for - double channels", MsgBoxStyle.Information, "ProgEdit - Warning !")

                        DisplayChannelError(False)
                        ListView_doublechannelerrors.Visible = True
                        bt_ListView_doublechannelerrors.Visible = True
                        bt_ListView_doublechannelerrors.Enabled = True
                        ' The caption shows the number of rows in the list view after
                        ' DisplayChannelError has filled it.
                        bt_ListView_doublechannelerrors.Text = "Hide - Error List (" & ListView_doublechannelerrors.Items.Count & ")"
                        bt_Delete_doublechannelerrors.Visible = True
                        bt_Delete_doublechannelerrors.Enabled = True
                        ' The merge option and the delete button are offered only while recorded
                        ' duplicates exist; the clean branch hides them again.
                        overwremptyvaluesCheckbox.Visible = True
                        overwremptyvaluesCheckbox.Enabled = True
                        l_overwremptyvaluesCheckbox.Visible = True
                        l_overwremptyvaluesCheckbox.Enabled = True
                        Return False
                    Else
                        ListView_doublechannelerrors.Visible = False
                        bt_ListView_doublechannelerrors.Visible = False
                        bt_ListView_doublechannelerrors.Enabled = False
                        bt_ListView_doublechannelerrors.Text = "Show - Error List"
                        bt_Delete_doublechannelerrors.Visible = False
                        bt_Delete_doublechannelerrors.Enabled = False
                        overwremptyvaluesCheckbox.Visible = False
                        overwremptyvaluesCheckbox.Enabled = False
                        l_overwremptyvaluesCheckbox.Visible = False
                        l_overwremptyvaluesCheckbox.Enabled = False
                        bt_auto_no.Visible = True


                        ' Marks the list as checked, so later calls return at once until this flag
                        ' is set back to False.
                        nothing_has_been_changed = True
                    End If
                End If
            End If
        End If
    End Function
#End Region

    ''' <summary>
    ''' Rebuilds the whole tree: one root node, one child per ChannelTree folder and one grandchild
    ''' per channel entry. Each grandchild is labelled with the matching channel's caption or with a
    ''' "Not found" key. While doing so, it writes data from the matched Channel back into each tree
    ''' entry and into HeaderTree.FilterItemList(1). Sort_Update is not read.
    ''' </summary>
    Public Sub DisplayTree_Tree(ByVal Sort_Update As Boolean)
        Dim f1, f2, fi As Integer
        Dim node_text As String
        ' The node count, including nested nodes, is taken before the tree is cleared. It decides
        ' at the end whether the tree gets focus, so building into an empty tree does not focus
        ' it.
        ind_tree = TreeView_ChannelTree.GetNodeCount(True)
        f1 = Convert.ToInt32(HeaderTree.m_ItemCount)
        ' With no folders, the tree is neither cleared nor rebuilt, and its old nodes remain.
        If f1 > 0 Then
            ' BeginUpdate and EndUpdate stop repainting while the nodes are added.
            TreeView_ChannelTree.BeginUpdate()
            TreeView_ChannelTree.Nodes.Clear()
            TreeView_ChannelTree.Nodes.Add(New TreeNode(HeaderTree.m_Caption))
            For f1 = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                TreeView_ChannelTree.Nodes(0).Nodes.Add(New TreeNode(ChannelTree(f1).m_Caption))
                For f2 = 1 To ChannelTree(f1).m_ChannelsCount
                    node_text = ""
                    ' Makes sure FilterItemList has at least index 1 before a match writes to it.
                    ' With a zero filter count it gets indices 0..1; otherwise it is sized to the
                    ' stated count, and existing items are kept.
                    If Convert.ToInt16(HeaderTree.m_FilterItemCount) = 0 Then
                        ReDim Preserve HeaderTree.FilterItemList(1)
                    Else
                        ReDim Preserve HeaderTree.FilterItemList(Convert.ToInt16(HeaderTree.m_FilterItemCount))
                    End If
                    ' Scans the whole channel list for each tree entry, so the cost is folders ×
                    ' entries × channels. The loop does not stop at the first match: every
                    ' matching channel is marked, and the last match sets the caption and the
                    ' values copied back.
                    For fi = 1 To Convert.ToInt32(Header.m_ItemCount)
                        ' The match key is satellite position, SID, TID and NID; LNB, frequency,
                        ' PCR and device IDs are copied from the match, not compared.
                        If Convert.ToInt32(Channel(fi).m_ID.m_SatPosition) = Convert.ToInt32(ChannelTree(f1).m_ChannelsInTree(f2).m_SatPosition) And _
                                    Convert.ToInt32(Channel(fi).m_ID.m_SID) = Convert.ToInt32(ChannelTree(f1).m_ChannelsInTree(f2).m_SID) And _
                                    Convert.ToInt32(Channel(fi).m_ID.m_TID) = Convert.ToInt32(ChannelTree(f1).m_ChannelsInTree(f2).m_TID) And _
                                    Convert.ToInt32(Channel(fi).m_ID.m_NID) = Convert.ToInt32(ChannelTree(f1).m_ChannelsInTree(f2).m_NID) Then
                            ' Channels are only ever marked "Yes" here; an unmatched channel keeps
                            ' whatever m_ChInTree value it already had.
                            Channel(fi).m_ChInTree = "Yes"
                            node_text = Channel(fi).m_Caption
                            ChannelTree(f1).m_ChannelsInTree(f2).m_ChannelNameInTree = Channel(fi).m_Caption
                            ' Every match in every folder writes to the same slot, so
                            ' FilterItemList(1) ends up holding the device data of the last match
                            ' in the whole tree.
                            HeaderTree.FilterItemList(1).m_Position = Channel(fi).m_ID.m_SatPosition
                            HeaderTree.FilterItemList(1).m_Lnb = Channel(fi).m_ID.m_LNB
                            HeaderTree.FilterItemList(1).m_DeviceID_m_SubID = Channel(fi).m_DeviceID_m_SubID
                            HeaderTree.FilterItemList(1).m_DeviceID_m_Type = Channel(fi).m_DeviceID_m_Type
                            HeaderTree.FilterItemList(1).m_DeviceID_m_DllID = Channel(fi).m_DeviceID_m_DllID

                            ' Refreshes the tree entry from the channel, so the fields outside the
                            ' key follow the channel list.
                            ChannelTree(f1).m_ChannelsInTree(f2).m_TID = Channel(fi).m_ID.m_TID
                            ChannelTree(f1).m_ChannelsInTree(f2).m_SID = Channel(fi).m_ID.m_SID
                            ChannelTree(f1).m_ChannelsInTree(f2).m_SatPosition = Channel(fi).m_ID.m_SatPosition
                            ChannelTree(f1).m_ChannelsInTree(f2).m_LNB = Channel(fi).m_ID.m_LNB
                            ChannelTree(f1).m_ChannelsInTree(f2).m_NID = Channel(fi).m_ID.m_NID
                            ChannelTree(f1).m_ChannelsInTree(f2).m_PCR = Channel(fi).m_ID.m_PCR
                            ChannelTree(f1).m_ChannelsInTree(f2).m_Freq = Channel(fi).m_ID.m_Freq
                            ChannelTree(f1).m_ChannelsInTree(f2).m_DeviceID_m_SubID = Channel(fi).m_DeviceID_m_SubID
                            ChannelTree(f1).m_ChannelsInTree(f2).m_DeviceID_m_Type = Channel(fi).m_DeviceID_m_Type
                            ChannelTree(f1).m_ChannelsInTree(f2).m_DeviceID_m_DllID = Channel(fi).m_DeviceID_m_DllID

                            ' Resets the record sizes to the empty-record constants for any folder
                            ' that has at least one matched entry.
                            ChannelTree(f1).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
                            ChannelTree(f1).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
                        End If
                    Next
                    ' An unmatched entry is labelled with its own stored key, each field
                    ' zero-padded: position 192, LNB 1, frequency 11494000, SID 28, TID 1, NID 2
                    ' and PCR 255 give 0192_01_11494000_00028_00001_00002_00255.
                    If node_text = "" Then
                        node_text = "Not found in channel list -> " & ChannelTree(f1).m_ChannelsInTree(f2).m_SatPosition.ToString("D4") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_LNB.ToString("D2") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_Freq.ToString("D8") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_SID.ToString("D5") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_TID.ToString("D5") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_NID.ToString("D5") & "_" & _
                        ChannelTree(f1).m_ChannelsInTree(f2).m_PCR.ToString("D5")
                        ' Marks that the tree refers to a channel that is not in the list.
                        channellist2channeltree_different = True
                    End If
                    ' Folder nodes are 0-based in the TreeView while ChannelTree is 1-based, hence
                    ' f1 - 1.
                    TreeView_ChannelTree.Nodes(0).Nodes(f1 - 1).Nodes.Add(New TreeNode(node_text))
                Next
            Next
            TreeView_ChannelTree.EndUpdate()
        End If
        If ind_tree > 0 Then
            TreeView_ChannelTree.Focus()
            TreeView_ChannelTree.Select()
        End If
    End Sub
End Class
