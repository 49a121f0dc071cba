' Adds a channel record to the in-memory Channel array from the edit form's fields, and writes
' single language streams back into the loaded channel. bt_Add_Click hides the list and property
' panel and calls add_channel2list. That method builds an array one slot longer, copies the
' existing entries, fills the new last slot from the controls and swaps it in as Channel. The
' click handler then sorts the list, selects the new row and repairs the Header fields. The shared
' state is Header (item count, file length), Channel, whose entry 1 gives the record size, and
' ind, the index of the loaded channel, where 0 means none. add_channel2list sets ind to 0 while
' it fills streams, so t_LngStreams_SelectedIndexChanged does not overwrite the typed stream
' fields.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports Microsoft.Win32

#End Region

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region


#Region " add_channel2list "

    ''' <summary>
    ''' Order matters here: the record is added first, the list is redrawn, duplicates are checked
    ''' and the list is sorted, and only then is the new row looked up by its text. The header
    ''' labels are filled last, after the header fields have been repaired.
    ''' </summary>
    Private Sub bt_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Add.Click
        ' --------------------
        ' adds a new entry to " ChannelName "
        stat_busy()

        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()
        ' False takes the non-import path. The 1 is added to the old item count for the lbl_Items
        ' label, so 5 existing channels show 6.
        add_channel2list(False, 1, 0)
        nothing_has_been_changed = False

        Call Display(True)

        Check_channellist4Double(False)

        listview_channel.Sort()

        ' set focus to the newest entry

        Dim count_sel As Integer = listview_channel.FindItemWithText(Convert.ToInt32(Header.m_ItemCount).ToString("D6")).Index

        ' count_sel is the row of the item whose text is the new entry's index, wherever the sort put it.
        If count_sel > -1 Then
            ' With MultiSelect off, selecting this row deselects the others, so SelectedItems(0)
            ' below is the new row. Multi-selection is switched back on afterwards.
            listview_channel.MultiSelect = False

            listview_channel.Items(count_sel).EnsureVisible()
            listview_channel.Items(count_sel).Focused = True
            listview_channel.Items(count_sel).Selected = True
            listview_channel.Items(count_sel).Focused = True

            listview_channel.SelectedItems(0).EnsureVisible()
            listview_channel.MultiSelect = True

        End If

        channellisttree_OK4loading = False

        ' An empty or damaged header gets the fixed ID, and version and header size fall back to
        ' their empty_ defaults when below 1.
        If Header.m_ID <> &H22DFBC3B Then
            Header.m_ID = &H22DFBC3B
        End If
        If Convert.ToInt32(Header.m_Version) < 1 Then
            Header.m_Version = empty_m_Version
        End If
        If Convert.ToInt32(Header.m_HeaderSize) < 1 Then
            Header.m_HeaderSize = empty_HeaderSize
        End If

        ' header information
        l_ID.Text = "ID:" & Hex$(Convert.ToInt32(Header.m_ID))
        l_Version.Text = Header.m_Version.ToString
        l_headersize.Text = Header.m_HeaderSize.ToString


        l_fileposition.Refresh()
        lbl_Items.Refresh()
        l_structure.Refresh()

        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()

        stat_done()
    End Sub


    ''' <summary>
    ''' Appends one channel built from the form controls to the end of Channel, then updates
    ''' Header.m_ItemCount and Header.m_FileLength. When channels exist, Channel must hold at least
    ''' m_ItemCount + 1 slots (0..count), because that many are copied into the new array.
    ''' </summary>
    Sub add_channel2list(ByVal lookslikeanimport As Boolean, ByVal add_items_counter As Integer, ByVal add_fileposition_counter As Integer)
        Dim count_existing_channels As Integer = Convert.ToInt32(Header.m_ItemCount)
        Dim count_channels_with_added_channel As Integer = count_existing_channels + 1

        ' With no channels, on either path, Channel becomes a two-slot array (0 and 1). Its slot 1
        ' gets 41 stream slots and the default record size, so the Channel(1) reads below have
        ' something to read.
        If count_existing_channels = 0 And lookslikeanimport = True Then
            ReDim Channel(count_channels_with_added_channel)
            ReDim Channel(count_channels_with_added_channel).m_LngStreams(40)
            Channel(count_channels_with_added_channel).m_StructSize = empty_m_StructSize
        ElseIf count_existing_channels = 0 Then
            ReDim Channel(count_channels_with_added_channel)
            ReDim Channel(count_channels_with_added_channel).m_LngStreams(40)
            Channel(count_channels_with_added_channel).m_StructSize = empty_m_StructSize
        End If

        ' Channel(1).m_StructSize is the record size used for the whole file, so a zero there
        ' would make the file length equal to the header size alone.
        If Channel(1).m_StructSize = 0 Then
            Channel(1).m_StructSize = empty_m_StructSize
        End If
        l_structure.Text = Channel(1).m_StructSize.ToString

        lbl_Items.Text = Convert.ToInt32(Header.m_ItemCount) + add_items_counter
        ' Header size plus one record per channel, counting the new one. For example, with header
        ' 100, 5 existing channels and records of 500, the result is 100 + 6 * 500 = 3100.
        Header.m_FileLength = Convert.ToInt32(Header.m_HeaderSize) + ((count_existing_channels + 1) * Channel(1).m_StructSize)
        l_fileposition.Text = "/ " & Convert.ToInt32(Header.m_FileLength)

        lbl_Items.Refresh()
        l_fileposition.Refresh()

        ' move entries from old list to new list (with one extra entry)
        ' ( == ReDim Preserve Channel(count_channels_with_added_channel) )
        Dim All_Channel_after_add(count_channels_with_added_channel) As TChannelInfoStruct
        ' Copies count + 1 entries (indices 0..count). With 5 channels, the new array has slots
        ' 0..6, slots 0..5 are copied and slot 6 is the new, default-initialised channel.
        Array.Copy(Channel, All_Channel_after_add, count_channels_with_added_channel)


        t_chnum.Text = Str2Int(t_chnum.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ChannelNumber = CInt(t_chnum.Text & StrDup(64 - Len(t_chnum.Text), Microsoft.VisualBasic.ChrW(0)))
        ' String fields are padded with NUL characters to fixed widths: 64 for the caption and 32
        ' for the network, provider and service labels. Text longer than the width gives StrDup a
        ' negative count, and StrDup throws.
        All_Channel_after_add(count_channels_with_added_channel).m_Caption = t_cap.Text & StrDup(64 - Len(t_cap.Text), Microsoft.VisualBasic.ChrW(0))
        All_Channel_after_add(count_channels_with_added_channel).m_NetworkName = t_net.Text & StrDup(32 - Len(t_net.Text), Microsoft.VisualBasic.ChrW(0))
        All_Channel_after_add(count_channels_with_added_channel).m_ProviderLabel = t_prov.Text & StrDup(32 - Len(t_prov.Text), Microsoft.VisualBasic.ChrW(0))
        All_Channel_after_add(count_channels_with_added_channel).m_ServiceLabel = t_serv.Text & StrDup(32 - Len(t_serv.Text), Microsoft.VisualBasic.ChrW(0))
        ' A checked box stores a nonzero byte and an unchecked one stores 0.
        All_Channel_after_add(count_channels_with_added_channel).m_Crypted = CByte(c_crypted.Checked)
        All_Channel_after_add(count_channels_with_added_channel).m_IsCanUpdate = c_icu.Checked
        All_Channel_after_add(count_channels_with_added_channel).m_bIsAvcVideo = c_IsAvcVideo.Checked
        All_Channel_after_add(count_channels_with_added_channel).m_bIsDVB_S2 = c_IsDVB_S2.Checked
        All_Channel_after_add(count_channels_with_added_channel).m_bAdultChannel = c_IsAdultChannel.Checked

        ' Falling back to item 0 gives the Select Case a text to match. Text matching no Case
        ' leaves the new slot's default value.
        If t_Service_Type.SelectedIndex < 0 Then t_Service_Type.SelectedIndex = 0
        Select Case t_Service_Type.Text
            Case "RESERVED" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.RESERVED
            Case "DIGITAL_TELEVISION_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DIGITAL_TELEVISION_SERVICE
            Case "DIGITAL_RADIO_SOUND_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
            Case "TELETEXT_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.TELETEXT_SERVICE
            Case "NVOD_REFERENCE_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.NVOD_REFERENCE_SERVICE
            Case "NVOD_TIME_SHIFTED_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.NVOD_TIME_SHIFTED_SERVICE
            Case "MOSAIC_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.MOSAIC_SERVICE
            Case "PAL_CODED_SIGNAL" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.PAL_CODED_SIGNAL
            Case "SECAM_CODED_SIGNAL" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.SECAM_CODED_SIGNAL
            Case "D_D2_MAC" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.D_D2_MAC
            Case "FM_RADIO" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.FM_RADIO
            Case "NTSC_CODED_SIGNAL" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.NTSC_CODED_SIGNAL
            Case "DATA_BROADCAST_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DATA_BROADCAST_SERVICE
            Case "UNKNOWN_RESERVED_0013" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.UNKNOWN_RESERVED_0013
            Case "COMMON_INTERFACE_RESERVED" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.COMMON_INTERFACE_RESERVED
            Case "RCS_MAP" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.RCS_MAP
            Case "RCS_FLS" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.RCS_FLS
            Case "DVB_MHP_SERVICE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DVB_MHP_SERVICE
            Case "DOWNLOAD" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DOWNLOAD
            Case "DOWNLOAD1" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DOWNLOAD1
            Case "DOWNLOAD2" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DOWNLOAD2
            Case "DOWNLOAD3" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DOWNLOAD3
            Case "DOWNLOAD4" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DOWNLOAD4
            Case "ZDF_DIGITEXT" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.ZDF_DIGITEXT
            Case "DATA" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DATA
            Case "PREMIERE_SPORT_INTERACTIVE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.PREMIERE_SPORT_INTERACTIVE
            Case "DATA1" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.DATA1
            Case "KIOSQUE" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.KIOSQUE
            Case "RADIO" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.RADIO
            Case "RADIO1" : All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = SERVICE_TYPE.RADIO1
        End Select
        ' List positions 18 to 127 are stored as the service type number itself, and this
        ' overrides any text match above. For example, item 25 is stored as 25.
        If t_Service_Type.SelectedIndex > 17 And t_Service_Type.SelectedIndex < 128 Then
            ' neue Servicetypen
            All_Channel_after_add(count_channels_with_added_channel).m_Service_Type = t_Service_Type.SelectedIndex
        End If

        ' FEC is picked by list position: 0 is automatic, and 1 to 9 are the rates 1/2 to 9/10.
        If t_FEC.SelectedIndex < 0 Then t_FEC.SelectedIndex = 0
        Select Case t_FEC.SelectedIndex
            Case 0 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.AUT
            Case 1 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_1_2
            Case 2 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_2_3
            Case 3 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_3_4
            Case 4 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_4_5
            Case 5 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_5_6
            Case 6 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_6_7
            Case 7 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_7_8
            Case 8 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_8_9
            Case 9 : All_Channel_after_add(count_channels_with_added_channel).m_FEC = FEC_TYPE.FEC_9_10
        End Select

        If t_Action.SelectedIndex < 0 Then t_Action.SelectedIndex = 0
        Select Case t_Action.Text
            Case "NULL" : All_Channel_after_add(count_channels_with_added_channel).m_Action = ACTION_TYPE.NULL
            Case "ADD" : All_Channel_after_add(count_channels_with_added_channel).m_Action = ACTION_TYPE.ADD
            Case "REPLACE" : All_Channel_after_add(count_channels_with_added_channel).m_Action = ACTION_TYPE.REPLACE
            Case "REMOVE" : All_Channel_after_add(count_channels_with_added_channel).m_Action = ACTION_TYPE.REMOVE
        End Select

        If t_Polar.SelectedIndex < 0 Then t_Polar.SelectedIndex = 0
        Select Case t_Polar.Text
            Case "HORIZONTAL" : All_Channel_after_add(count_channels_with_added_channel).m_Polar = POLAR_TYPE.HORIZONTAL
            Case "VERTICAL" : All_Channel_after_add(count_channels_with_added_channel).m_Polar = POLAR_TYPE.VERTICAL
            Case "LEFT" : All_Channel_after_add(count_channels_with_added_channel).m_Polar = POLAR_TYPE.LEFT
            Case "RIGHT" : All_Channel_after_add(count_channels_with_added_channel).m_Polar = POLAR_TYPE.RIGHT
            Case Else
                ' Any polarisation text other than the four known ones is stored as UNKNOWN.
                All_Channel_after_add(count_channels_with_added_channel).m_Polar = POLAR_TYPE.UNKNOWN
        End Select

        ' Each PID field is normalised and written back to its box before conversion. Values above
        ' 65535 make Convert.ToUInt16 throw an OverflowException.
        t_PMTPID.Text = Str2Int(t_PMTPID.Text)
        t_VPID.Text = Str2Int(t_VPID.Text)
        t_PCRPID.Text = Str2Int(t_PCRPID.Text)
        t_AC3PID.Text = Str2Int(t_AC3PID.Text)
        t_ECMPID.Text = Str2Int(t_ECMPID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_PMT_PID = Convert.ToUInt16(t_PMTPID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_VideoPid = Convert.ToUInt16(t_VPID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_PCR = Convert.ToUInt16(t_PCRPID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_AC3_PID = Convert.ToUInt16(t_AC3PID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ECM_PID = Convert.ToUInt16(t_ECMPID.Text)

        t_QAM.Text = Str2Int(t_QAM.Text)
        ' A QAM value below 1 is replaced by 2, both in the box and in the record.
        If Str2Int(t_QAM.Text) < 1 Then
            t_QAM.Text = "2"
        End If
        All_Channel_after_add(count_channels_with_added_channel).m_Qam = Convert.ToUInt32(t_QAM.Text)

        t_SUBID.Text = Str2Int(t_SUBID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_DeviceID_m_SubID = Convert.ToUInt32(t_SUBID.Text)

        t_TYPE.Text = Str2Int(t_TYPE.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_DeviceID_m_Type = Convert.ToUInt16(t_TYPE.Text)

        ' The DLL ID is padded to 8 characters. Its bytes from UTF8Lib are then re-read as a
        ' string by UnicodeLib, which is the reverse of the conversion used when stream languages
        ' are shown.
        All_Channel_after_add(count_channels_with_added_channel).m_DeviceID_m_DllID = UnicodeLib.GetString(UTF8Lib.GetBytes(t_DLLID.Text & StrDup(8 - Len(t_DLLID.Text), Microsoft.VisualBasic.ChrW(0))))
        ' The multicast text is read at fixed positions 1-3, 5-7, 9-11 and 13-15, so each group
        ' must be padded to three digits, as in nnn.nnn.nnn.nnn. A group above 255 makes
        ' Convert.ToByte throw.
        All_Channel_after_add(count_channels_with_added_channel).m_MulticastGroup1 = Convert.ToByte(Str2Int(Mid(t_MultiCast.Text, 1, 3)))
        All_Channel_after_add(count_channels_with_added_channel).m_MulticastGroup2 = Convert.ToByte(Str2Int(Mid(t_MultiCast.Text, 5, 3)))
        All_Channel_after_add(count_channels_with_added_channel).m_MulticastGroup3 = Convert.ToByte(Str2Int(Mid(t_MultiCast.Text, 9, 3)))
        All_Channel_after_add(count_channels_with_added_channel).m_MulticastGroup4 = Convert.ToByte(Str2Int(Mid(t_MultiCast.Text, 13, 3)))
        t_Port.Text = Str2Int(t_Port.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_Port = Convert.ToUInt16(t_Port.Text)
        t_SR.Text = Str2Int(t_SR.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_SybleRate = Convert.ToInt32(t_SR.Text)
        t_TID.Text = Str2Int(t_TID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_TID = Convert.ToUInt32(t_TID.Text)
        t_SID.Text = Str2Int(t_SID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_SID = Convert.ToUInt32(t_SID.Text)
        t_NID.Text = Str2Int(t_NID.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_NID = Convert.ToUInt32(t_NID.Text)
        ' These three lines replace the enum values chosen above for polarisation, FEC and action
        ' with the raw list positions. The combo box order therefore decides what is stored.
        All_Channel_after_add(count_channels_with_added_channel).m_Polar = Convert.ToInt16(t_Polar.SelectedIndex)
        All_Channel_after_add(count_channels_with_added_channel).m_FEC = Convert.ToInt16(t_FEC.SelectedIndex)
        All_Channel_after_add(count_channels_with_added_channel).m_Action = Convert.ToInt16(t_Action.SelectedIndex)

        t_LNB.Text = Str2Int(t_LNB.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_LNB = Convert.ToUInt16(t_LNB.Text)
        t_SatPos.Text = Str2Int(t_SatPos.Text)

        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_SatPosition = Convert.ToUInt16(t_SatPos.Text)
        t_freq.Text = Str2Int(t_freq.Text)

        All_Channel_after_add(count_channels_with_added_channel).m_ID.m_Freq = Convert.ToInt32(t_freq.Text)
        t_ttext.Text = Str2Int(t_ttext.Text)
        All_Channel_after_add(count_channels_with_added_channel).m_TeletextPid = Convert.ToUInt16(t_ttext.Text)
        t_lngstreamcnt.Text = Str2Int(t_lngstreamcnt.Text)
        ' At least one language stream is always recorded.
        If Convert.ToInt16(Str2Int(t_lngstreamcnt.Text)) < 1 Then t_lngstreamcnt.Text = "1"
        All_Channel_after_add(count_channels_with_added_channel).m_LngStreamCount = Convert.ToByte(t_lngstreamcnt.Text)
        ' m_CurrentAudio is the position in the audio list, falling back to 0 when nothing is
        ' selected.
        If t_CurAPID.SelectedIndex < 0 Then t_CurAPID.SelectedIndex = 0
        All_Channel_after_add(count_channels_with_added_channel).m_CurrentAudio = Convert.ToByte(t_CurAPID.SelectedIndex)

        ' ind is 0 while the streams are filled, so stepping t_LngStreams leaves the typed stream
        ' fields in place instead of reloading them from the selected channel.
        Dim ind_selected As Integer = ind
        ind = 0
        ' With no stream selected, or on import, filling starts at stream 0.
        If t_LngStreams.SelectedIndex < 0 Or lookslikeanimport = True Then
            t_LngStreams.SelectedIndex = 0
        End If

        ' Allocates indices 0..40, and the loop fills 0..39, starting at the selected stream and
        ' wrapping round to the one before it.
        ReDim All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(40)
        For i As Integer = 0 To 39
            ' The stream type codes 1 to 6 follow the radio buttons.
            If o_audio.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(1)
            If o_sub.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(2)
            If o_ttext.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(3)
            If o_AC3.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(4)
            If o_CA.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(5)
            If o_dvbBin.Checked = True Then All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(6)

            ' On a pass where no other type button is checked, audio is checked for the following
            ' passes. On the first such pass, the type stays at 0 because it was written before
            ' the button changed.
            If o_sub.Checked = False And o_ttext.Checked = False And o_AC3.Checked = False And o_CA.Checked = False And o_dvbBin.Checked = False Then
                o_audio.Checked = True
            End If
            ' Only the selected stream keeps the form values. Every other stream is stored with
            ' zero PIDs and a blank language.
            If i > 0 Then
                t_stype.Text = "0"
                t_ancpid.Text = "0"
                t_apid.Text = "0"
                t_cpid.Text = "0"
                t_lng.Text = " "
            End If
            ' The first pass (i = 0) stores what the user typed. The reset above makes every later
            ' pass store zeros.
            t_stype.Text = Str2Int(t_stype.Text)
            All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_SubType = Convert.ToByte(t_stype.Text)
            t_ancpid.Text = Str2Int(t_ancpid.Text)
            All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_ancillary_page_id_MagazineNumber = Convert.ToInt16(t_ancpid.Text)
            t_cpid.Text = Str2Int(t_cpid.Text)
            All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_compostion_page_id_PageNumber = Convert.ToInt16(t_cpid.Text)
            t_apid.Text = Str2Int(t_apid.Text)
            All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_Pid = Convert.ToInt16(t_apid.Text)
            ' An empty language becomes a single space and is then padded to 4 characters. A
            ' language longer than 4 makes StrDup throw.
            If Len(t_lng.Text) < 1 Then t_lng.Text = " "
            All_Channel_after_add(count_channels_with_added_channel).m_LngStreams(t_LngStreams.SelectedIndex).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(t_lng.Text & StrDup(4 - Len(t_lng.Text), Microsoft.VisualBasic.ChrW(0))))

            ' Wraps from 39 back to 0. If stream 5 was selected, the passes fill 5..39 and then
            ' 0..4.
            If t_LngStreams.SelectedIndex < 39 Then
                t_LngStreams.SelectedIndex = t_LngStreams.SelectedIndex + 1
            Else
                t_LngStreams.SelectedIndex = 0
            End If
        Next
        ' ind is put back before the selection is cleared, so the form again tracks the channel
        ' that was loaded before the add.
        ind = ind_selected
        t_LngStreams.SelectedIndex = -1

        ' update item count
        Header.m_ItemCount = count_existing_channels + 1

        ' On the first add, the new entry becomes Channel(1), which gives the record size to the
        ' whole list, so it gets the default size. Channel is then replaced by the new array.
        If (count_existing_channels = 0) Then '   ' avoid (1) (correctly ReDim "Channel " for the first time)
            All_Channel_after_add(1).m_StructSize = empty_m_StructSize
        End If

        ' update header information
        Header.m_FileLength = Convert.ToInt32(Header.m_HeaderSize) + ((count_existing_channels + 1) * Channel(1).m_StructSize)

        ' fill the new list array with the exchanged array
        ReDim Channel(count_channels_with_added_channel)
        Channel = All_Channel_after_add

        ' Called only after Channel holds the new array, because the index passed (count + 1)
        ' exists only there.
        do_check_ServiceStatus(True, True, False, count_channels_with_added_channel)

    End Sub

#End Region


#Region " retrieveLS - apply stream "

    ''' <summary>
    ''' Shows the chosen stream of Channel(ind) in the stream fields. RetrieveLSType runs first,
    ''' even when no channel is loaded.
    ''' </summary>
    Private Sub t_LngStreams_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_LngStreams.SelectedIndexChanged
        RetrieveLSType()
        ' ind 0 means no channel is loaded (or Add is filling the streams), so the stream fields
        ' are left as they are.
        If ind = 0 Then Exit Sub

        t_stype.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_SubType.ToString
        ' A language that was never set shows as empty text rather than failing in the byte
        ' conversion.
        If Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Language = Nothing Then
            t_lng.Text = ""
        Else
            ' Reverses the conversion used when storing: the stored string's bytes from UnicodeLib
            ' are read back as UTF-8 text.
            t_lng.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Language))
        End If
        t_cpid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_compostion_page_id_PageNumber.ToString
        t_ancpid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_ancillary_page_id_MagazineNumber.ToString
        t_apid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Pid.ToString
        ' t_apid_show always shows the PID of the stream marked as current audio, whichever stream
        ' is selected.
        t_apid_show.Text = Channel(ind).m_LngStreams(Convert.ToInt16(Channel(ind).m_CurrentAudio)).m_Pid.ToString
    End Sub

    ''' <summary>
    ''' The form fields are converted through Str2Int as Add does, so only their digits count and
    ''' empty text is 0. With no stream selected there is no stream to change.
    ''' </summary>
    Private Sub bt_Apply_lngstream_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Apply_lngstream.Click
        If ind = 0 Or t_LngStreams.SelectedIndex < 0 Then Exit Sub

        ' If no type button is checked, the stream keeps its previous type.
        If o_audio.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(1)
        If o_sub.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(2)
        If o_ttext.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(3)
        If o_AC3.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(4)
        If o_CA.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(5)
        If o_dvbBin.Checked = True Then Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType = ChrW(6)

        Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_SubType = Convert.ToByte(Str2Int(t_stype.Text))
        Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_ancillary_page_id_MagazineNumber = Convert.ToInt16(Str2Int(t_ancpid.Text))
        Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_compostion_page_id_PageNumber = Convert.ToInt16(Str2Int(t_cpid.Text))
        Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Pid = Convert.ToInt16(Str2Int(t_apid.Text))
        ' Unlike Add, empty language text is not replaced by a space, so it is stored as four
        ' NULs. Text longer than 4 characters makes StrDup throw.
        Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(t_lng.Text & StrDup(4 - Len(t_lng.Text), Microsoft.VisualBasic.ChrW(0))))
        ' The current-audio PID shown and the m_CurrentAudio stored both come from t_CurAPID, so
        ' changing the audio choice takes effect here along with the stream edit.
        t_apid_show.Text = Channel(ind).m_LngStreams(Convert.ToInt16(t_CurAPID.SelectedIndex)).m_Pid.ToString
        Channel(ind).m_CurrentAudio = CByte(t_CurAPID.SelectedIndex)

        ' The service status is rechecked for the edited channel, as Add does for the new one.
        do_check_ServiceStatus(True, True, False, ind)
    End Sub

#End Region


End Class
