' Fills the editor's three list views and the tree header controls from data held in the form.
' Display turns Header and the 1-based Channel array into one row per channel, and DisplayTree
' copies HeaderTree into labels, check boxes and combo boxes before calling DisplayTree_Tree.
' DisplayTree_List flattens every ChannelTree entry into one row per contained channel, and
' DisplayChannelError lists the ChannelError pairs side by side. Each list view method calls
' Clear, which also removes the columns, so columns are added again on every call and their order
' must match the order in which rows add subitems. Sort_Update decides whether a new
' ListViewColumnSorter replaces the attached one or the existing sorter keeps its state.
Option Strict Off
Option Explicit On
Imports System.Text

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form
#Region "Variables"

#End Region
#Region "Labels"
#End Region

    ''' <summary>
    ''' Rebuilds listview_channel from Header and Channel(1..m_ItemCount), then scrolls to and
    ''' focuses the remembered row in ind.
    ''' </summary>
    Sub Display(ByVal Sort_Update As Boolean)
        Dim i As Integer
        Dim file_id As Long
        Dim item_count As Integer
        Dim Items() As ListViewItem

        ' The auto-number button stays hidden while the list is rebuilt and is shown again only
        ' after the rows are added.
        If bt_auto_no.Visible = True Then bt_auto_no.Visible = False
        file_id = CLng(Header.m_ID)

        l_ID.Text = "ID:" & Hex(file_id)
        ' The label turns green only when the header ID equals the expected constant, and red for
        ' any other value.
        If file_id <> &H22DFBC3B Then l_ID.ForeColor = Color.Red Else l_ID.ForeColor = Color.Green

        l_Version.Text = Header.m_Version.ToString
        l_headersize.Text = Header.m_HeaderSize.ToString
        lbl_Items.Text = Header.m_ItemCount.ToString
        listview_channel.Clear()
        ' The search hits are rows of the old list, so they go with it and Enter searches anew.
        search = New Collection
        bt_next_result.Enabled = False

        ' With Sort_Update True, the sorter already attached to listview_channel is kept, so a
        ' re-display after sorting keeps its column and order state.
        If Sort_Update = False Then
            lvwColumnSorter = New ListViewColumnSorter()
            listview_channel.ListViewItemSorter = lvwColumnSorter
        End If
        listview_channel.Columns.Add("T", 20, HorizontalAlignment.Left)
        ' This zero-width column holds the service status as a digit, matching the icon in the "T"
        ' column, while staying invisible.
        listview_channel.Columns.Add("", 0, HorizontalAlignment.Left)
        listview_channel.Columns.Add("#", 48, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Ch #", 48, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Caption", 130, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Service", 130, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Provider", 90, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Network", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SatPos", 46, HorizontalAlignment.Left)
        listview_channel.Columns.Add("LNB", 36, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Frequence", 66, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Polar", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Sym.Rate", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("FEC", 36, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("TID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("NID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("QAM", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Udat", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Cryp", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("AVC", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("DVB-S2", 52, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Adult", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("PMT", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("VID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("PCR", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("AC3", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("TXT", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ECM", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SubID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Type", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("DllID", 52, HorizontalAlignment.Left)
        listview_channel.Columns.Add("MultiCastGroup", 88, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Port", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("CurAPID", 54, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ChTyp", 46, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Action", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ChInTree", 60, HorizontalAlignment.Left)

        ' With an item count of 0, ReDim Items(-1) gives an empty array, the loop does not run and
        ' AddRange adds nothing.
        item_count = CInt(Header.m_ItemCount)
        ReDim Items(item_count - 1)
        For i = 1 To item_count

            ' Called for each channel before m_ServiceStatus is read below, so the icon and hidden
            ' status cell show the status after this call.
            do_check_ServiceStatus(False, True, False, i)

            Items(i - 1) = New ListViewItem

            ' Numbers are zero-padded so that text sorting follows numeric order; for example, row
            ' 42 becomes "000042".
            Items(i - 1).Text = i.ToString("D6")
            ' The status value doubles as the index into the list view's image list, so each
            ' status value needs a matching image.
            Items(i - 1).ImageIndex = Convert.ToInt16(Channel(i).m_ServiceStatus)
            Items(i - 1).SubItems.Add(Convert.ToInt16(Channel(i).m_ServiceStatus).ToString("D1"))
            Items(i - 1).SubItems.Add(i.ToString("D6"))
            Items(i - 1).SubItems.Add(Channel(i).m_ChannelNumber.ToString("D6"))
            Items(i - 1).SubItems.Add(Channel(i).m_Caption)
            Items(i - 1).SubItems.Add(Channel(i).m_ServiceLabel)
            Items(i - 1).SubItems.Add(Channel(i).m_ProviderLabel)
            Items(i - 1).SubItems.Add(Channel(i).m_NetworkName)
            ' SatPosition is padded to four characters by hand; for example, 192 becomes "0" &
            ' "192" = "0192".
            Items(i - 1).SubItems.Add(New String("0", 4 - Len(Convert.ToString(Channel(i).m_ID.m_SatPosition))) & Convert.ToString(Channel(i).m_ID.m_SatPosition))
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_LNB.ToString("D3"))
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_Freq.ToString("D9"))
            Items(i - 1).SubItems.Add(Channel(i).m_Polar.ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_SybleRate.ToString("D8"))
            Items(i - 1).SubItems.Add(Channel(i).m_FEC.ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_SID.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_TID.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_NID.ToString("D5"))
            ' QAM is left-padded with zeros to ten characters in the same way.
            Items(i - 1).SubItems.Add(New String("0", 10 - Len(Convert.ToString(Channel(i).m_Qam))) & Convert.ToString(Channel(i).m_Qam))
            Items(i - 1).SubItems.Add(Channel(i).m_IsCanUpdate.ToString)
            ' m_Crypted is converted to Boolean, so any nonzero value shows as True.
            Items(i - 1).SubItems.Add(CBool(Channel(i).m_Crypted).ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_bIsAvcVideo.ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_bIsDVB_S2.ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_bAdultChannel.ToString)
            Items(i - 1).SubItems.Add(Channel(i).m_PMT_PID.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_VideoPid.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_ID.m_PCR.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_AC3_PID.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_TeletextPid.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_ECM_PID.ToString("D5"))
            Items(i - 1).SubItems.Add(Channel(i).m_DeviceID_m_SubID.ToString("D4"))
            Items(i - 1).SubItems.Add(Channel(i).m_DeviceID_m_Type.ToString("D4"))
            ' A DllID equal to its default value is shown as an empty cell instead of being
            ' converted.
            If Channel(i).m_DeviceID_m_DllID = Nothing Then
                Items(i - 1).SubItems.Add("")
            Else
                ' The DllID text is turned into bytes by UnicodeLib and read back by UTF8Lib, so
                ' the cell shows that decoded form instead of the plain ToString.
                Items(i - 1).SubItems.Add(UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(i).m_DeviceID_m_DllID.ToString)))
            End If

            Items(i - 1).SubItems.Add(Channel(i).m_MulticastGroup1.ToString("D3") & "." & Channel(i).m_MulticastGroup2.ToString("D3") & "." & Channel(i).m_MulticastGroup3.ToString("D3") & "." & Channel(i).m_MulticastGroup4.ToString("D3"))
            Items(i - 1).SubItems.Add(Channel(i).m_Port.ToString("D5"))
            ' The PID shown is that of the audio stream selected by m_CurrentAudio as an index
            ' into m_LngStreams.
            Items(i - 1).SubItems.Add(Channel(i).m_LngStreams(Convert.ToInt16(Channel(i).m_CurrentAudio)).m_Pid.ToString("D5"))
            Items(i - 1).SubItems.Add(Convert.ToInt16(Channel(i).m_Service_Type).ToString("D3"))
            Items(i - 1).SubItems.Add(Channel(i).m_Action.ToString)

            ' An entry with a default m_ChInTree is shown as "No".
            If Channel(i).m_ChInTree = Nothing Then
                Items(i - 1).SubItems.Add("No")
            Else
                Items(i - 1).SubItems.Add(Channel(i).m_ChInTree.ToString)
            End If

        Next

        listview_channel.Items.AddRange(Items)

        ' ind is a 1-based row number capped at the item count; for example, ind 500 with 300
        ' channels becomes 300 and selects Items(299).
        If ind > 0 Then
            Dim ind1 As Integer = CInt(Header.m_ItemCount)
            If ind >= ind1 Then ind = ind1
            listview_channel.Focus()
            listview_channel.Select()
            If ind > 0 Then
                listview_channel.Items(ind - 1).EnsureVisible()
                listview_channel.Items(ind - 1).Focused = True
                listview_channel.Items(ind - 1).Focused = True
            End If
            listview_channel.Focus()
        End If
        ' Restores the auto-number button that was hidden at the start.
        bt_auto_no.Visible = True
    End Sub


    ''' <summary>
    ''' Mirrors HeaderTree into the tree tab's labels, check boxes and combo boxes, sets which
    ''' filter controls are enabled, and then calls DisplayTree_Tree with the same Sort_Update flag.
    ''' </summary>
    Sub DisplayTree(ByVal Sort_Update As Boolean)
        Dim file_id As Long = CLng(HeaderTree.m_ID)
        l_ID_Tree.Text = "ID:" & Hex(file_id)
        ' The tree header ID is compared with its own constant, which differs from the one used
        ' for the channel header in Display.
        If file_id <> &H42DFBC3A Then
            l_ID_Tree.ForeColor = Color.Red
        Else
            l_ID_Tree.ForeColor = Color.Green
        End If

        l_Version_Tree.Text = HeaderTree.m_Version.ToString

        l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString

        l_caption_Tree.Text = HeaderTree.m_Caption.ToString

        ' Each header flag sets its check box both ways, so the boxes always reflect the loaded
        ' header rather than an earlier state.
        If HeaderTree.m_bRequestForDelete Then
            c_deleterequest_Tree.Checked = True
        Else
            c_deleterequest_Tree.Checked = False
        End If

        If HeaderTree.m_bShowNumber Then
            c_shownumber_Tree.Checked = True
        Else
            c_shownumber_Tree.Checked = False
        End If

        If HeaderTree.m_bLocalNumber Then
            c_localnumber_Tree.Checked = True
        Else
            c_localnumber_Tree.Checked = False
        End If

        ' m_ChannelTypes is read at indexes 0, 1 and 2 for the TV, Radio and Other boxes.
        If HeaderTree.m_ChannelTypes(0) Then
            c_channeltype_TV.Checked = True
        Else
            c_channeltype_TV.Checked = False
        End If

        If HeaderTree.m_ChannelTypes(1) Then
            c_channeltype_Radio.Checked = True
        Else
            c_channeltype_Radio.Checked = False
        End If

        If HeaderTree.m_ChannelTypes(2) Then
            c_channeltype_Other.Checked = True
        Else
            c_channeltype_Other.Checked = False
        End If

        ' The enum name selects the combo box index, so the items in ComboBox_Group must be in
        ' this order; any other name leaves the current selection unchanged.
        Select Case HeaderTree.m_GroupType.ToString
            Case "GT_SAT_NAME"
                ComboBox_Group.SelectedIndex = 0
            Case "GT_NETWORK_NAME"
                ComboBox_Group.SelectedIndex = 1
            Case "GT_PROV_NAME"
                ComboBox_Group.SelectedIndex = 2
            Case "GT_TRANSPONDER"
                ComboBox_Group.SelectedIndex = 3
            Case "GT_NONE"
                ComboBox_Group.SelectedIndex = 4
        End Select

        ' The sort enum maps to ComboBox_Sort in the same way, and an unmatched name leaves the
        ' selection as it was.
        Select Case HeaderTree.m_SortType.ToString
            Case "ST_UNSORT"
                ComboBox_Sort.SelectedIndex = 0
            Case "ST_CAPTION"
                ComboBox_Sort.SelectedIndex = 1
            Case "ST_NUMBER"
                ComboBox_Sort.SelectedIndex = 2
            Case "ST_TYPE"
                ComboBox_Sort.SelectedIndex = 3
        End Select

        ' LT_NULL clears both type boxes, and each other listed type checks only its own box.
        Select Case HeaderTree.m_Type.ToString
            Case "LT_NULL"
                c_type_fav.Checked = False
                c_type_dyn.Checked = False
            Case "LT_FAVORITES"
                c_type_fav.Checked = True
                c_type_dyn.Checked = False
            Case "LT_DYNAMIC"
                c_type_fav.Checked = False
                c_type_dyn.Checked = True
        End Select

        ' Favorites lists disable the channel type and group/sort controls, and dynamic lists
        ' enable them; any other type leaves their Enabled state as it was.
        If HeaderTree.m_Type = LIST_TYPE.LT_FAVORITES Then
            c_channeltype_TV.Enabled = False
            c_channeltype_Radio.Enabled = False
            c_channeltype_Other.Enabled = False
            ComboBox_Group.Enabled = False
            ComboBox_Sort.Enabled = False
        ElseIf HeaderTree.m_Type = LIST_TYPE.LT_DYNAMIC Then
            c_channeltype_TV.Enabled = True
            c_channeltype_Radio.Enabled = True
            c_channeltype_Other.Enabled = True
            ComboBox_Group.Enabled = True
            ComboBox_Sort.Enabled = True
        End If
        ' The tree view itself is filled last, after all header controls are set.
        DisplayTree_Tree(Sort_Update)

    End Sub

    ''' <summary>
    ''' Lists every channel contained in every ChannelTree entry, one row each, numbered
    ''' consecutively across entries, then scrolls to the row in ind_tree.
    ''' </summary>
    Sub DisplayTree_List(ByVal Sort_Update As Boolean)
        Dim i As Integer
        Dim k As Integer
        Dim j As Integer
        listview_tree_channel_in.Clear()

        ' This method uses the same lvwColumnSorter field as Display, so creating a sorter here
        ' replaces the one that field held.
        If Sort_Update = False Then
            lvwColumnSorter = New ListViewColumnSorter()
            listview_tree_channel_in.ListViewItemSorter = lvwColumnSorter
        End If

        listview_tree_channel_in.Columns.Add("#", 40, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("Ch #", 42, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("Folder", 70, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("SatPos", 50, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("LNB", 35, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("Freq", 60, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("SID", 42, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("TID", 42, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("NID", 42, HorizontalAlignment.Left)
        listview_tree_channel_in.Columns.Add("PCR", 42, HorizontalAlignment.Left)
        Dim Items() As ListViewItem

        ' With no entries, Items stays unallocated and nothing is added to the list.
        If CInt(HeaderTree.m_ItemCount) > 0 Then
            k = 0
            ' One row per channel of every entry.
            For i = 1 To CInt(HeaderTree.m_ItemCount)
                k = k + ChannelTree(i).m_ChannelsCount
            Next
            ' The first pass sums the channel counts to size the array; for example, entries with
            ' 2 and 3 channels give k = 5 and Items(0..4).
            ReDim Items(k - 1)
            k = 0
            For i = 1 To CInt(HeaderTree.m_ItemCount)
                For j = 1 To ChannelTree(i).m_ChannelsCount
                    k = k + 1
                    Items(k - 1) = New ListViewItem
                    ' k keeps counting across entries, so the row number is the channel's position
                    ' in the flattened list, not within its entry.
                    Items(k - 1).Text = k.ToString("D5")

                    ' Number and caption come from the entry and repeat on each of its channel
                    ' rows, while the later cells come from the channel at index j.
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelNumber.ToString("D5"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_Caption)
                    Items(k - 1).SubItems.Add(New String("0", 4 - Len(Convert.ToString(ChannelTree(i).m_ChannelsInTree(j).m_SatPosition))) & Convert.ToString(ChannelTree(i).m_ChannelsInTree(j).m_SatPosition))
                    ' These cells use shorter widths than Display: LNB with two digits and
                    ' frequency with eight.
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_LNB.ToString("D2"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_Freq.ToString("D8"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_SID.ToString("D5"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_TID.ToString("D5"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_NID.ToString("D5"))
                    Items(k - 1).SubItems.Add(ChannelTree(i).m_ChannelsInTree(j).m_PCR.ToString("D5"))
                Next
            Next
            listview_tree_channel_in.Items.AddRange(Items)
        End If

        ' ind_tree is a 1-based row number, capped by the number of rows built above.
        If ind_tree > 0 Then
            ' Unlike Display, the cap here is the number of rows actually built, since that can
            ' differ from the entry count.
            Dim ind_tree1 As Integer = listview_tree_channel_in.Items.Count
            If ind_tree >= ind_tree1 Then ind_tree = ind_tree1
            listview_tree_channel_in.Focus()
            listview_tree_channel_in.Select()
            If ind_tree > 0 Then
                listview_tree_channel_in.Items(ind_tree - 1).EnsureVisible()
                listview_tree_channel_in.Items(ind_tree - 1).Focused = True
                listview_tree_channel_in.Items(ind_tree - 1).Focused = True
            End If
            listview_tree_channel_in.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shows each ChannelError pair as one row, with the left channel's fields, a "&lt;==&gt;"
    ''' marker, and the right channel's fields.
    ''' </summary>
    Sub DisplayChannelError(ByVal Sort_Update As Boolean)
        Dim i As Integer
        Dim k As Integer
        ListView_doublechannelerrors.Clear()

        ' Uses its own sorter field, so sorting this list does not touch the sorter shared by the
        ' other two lists.
        If Sort_Update = False Then
            lvwColumnSorter_Error = New ListViewColumnSorter()
            ListView_doublechannelerrors.ListViewItemSorter = lvwColumnSorter_Error
        End If

        ListView_doublechannelerrors.Columns.Add("No", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("Caption", 120, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("LNB", 35, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("Freq", 60, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("SID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("TID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("NID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("PCR", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("<==>", 50, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("No", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("Caption", 120, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("LNB", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("Freq", 60, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("SID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("TID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("NID", 42, HorizontalAlignment.Left)
        ListView_doublechannelerrors.Columns.Add("PCR", 42, HorizontalAlignment.Left)
        Dim Items() As ListViewItem
        ' From here on, runtime errors are ignored and execution continues with the next
        ' statement.
        On Error Resume Next
        ' The array has one slot fewer than ChannelError because slot 0 is skipped; for example,
        ' Length 4 gives Items(0..2) filled from ChannelError(1..3).
        ReDim Items(ChannelError.Length - 2)
        ' The button is enabled whenever this list is rebuilt, whether or not there are any pairs.
        bt_ListView_doublechannelerrors.Enabled = True

        ' ChannelError is read from index 1, so slot 0 is never shown and Items has one row per
        ' pair.
        For i = 1 To ChannelError.Length - 1

            ' k starts at 0 as a local Integer, so row k - 1 matches ChannelError(k).
            k = k + 1

            Items(k - 1) = New ListViewItem
            Items(k - 1).Text = ChannelError(i).m_Number_Left.ToString("D4")
            Items(k - 1).SubItems.Add(ChannelError(i).m_Caption_Left)
            Items(k - 1).SubItems.Add(ChannelError(i).m_LNB_Left.ToString("D2"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_Freq_Left.ToString("D8"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_SID_Left.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_TID_Left.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_NID_Left.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_PCR_Left.ToString("D5"))
            ' The fixed marker column separates the left channel's cells from the right channel's
            ' cells.
            Items(k - 1).SubItems.Add("<==>") 'Equale
            Items(k - 1).SubItems.Add(ChannelError(i).m_Number_Right.ToString("D4")) 'Right
            Items(k - 1).SubItems.Add(ChannelError(i).m_Caption_Right)
            Items(k - 1).SubItems.Add(ChannelError(i).m_LNB_Right.ToString("D2"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_Freq_Right.ToString("D8"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_SID_Right.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_TID_Right.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_NID_Right.ToString("D5"))
            Items(k - 1).SubItems.Add(ChannelError(i).m_PCR_Right.ToString("D5"))
        Next
        ' The rows are added in one call, and focus moves to the list afterwards.
        ListView_doublechannelerrors.Items.AddRange(Items)
        ListView_doublechannelerrors.Focus()
    End Sub
End Class
