' Fills the channel editing fields from the form-level Channel array when rows in listview_channel
' are selected, and sets which controls can be used. With one row selected, the row's text is
' taken as the index into Channel. Every field is copied, enum values are mapped to combo box
' indexes by their names, RetrieveLSType sets up the language stream panel, and
' do_check_ServiceStatus handles the status display. With exactly two rows selected, the
' per-channel fields are disabled. With more than two, only the count label changes. Both methods
' share the form-level ind, so ind must be set before RetrieveLSType runs.
Option Strict Off
Imports Microsoft.Win32

Partial Public Class form_progedit
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change, including when the selection is cleared; with zero rows
    ''' selected neither branch runs and the fields keep their previous values and enabled state.
    ''' </summary>
    Private Sub listview_channel_SelectedIndexChanged(ByVal sender As Object, _
                                                     ByVal e As System.EventArgs) Handles listview_channel.SelectedIndexChanged
        ' While ListView_doublechannelerrors is visible, selection changes leave every field and
        ' control untouched.
        If ListView_doublechannelerrors.Visible Then Exit Sub
        ' When DontFillOut_Fields is set the handler does nothing, so code that changes the
        ' selection while this flag is set does not refill the fields.
        If DontFillOut_Fields Then Exit Sub

        If listview_channel.SelectedItems.Count = 1 Then

            ' The item's Text must be a number that is a valid index into Channel; Convert.ToInt32
            ' throws on non-numeric text. The value is stored in the shared ind, which
            ' RetrieveLSType also reads.
            ind = Convert.ToInt32(listview_channel.SelectedItems(0).Text)

            t_cap.Text = Channel(ind).m_Caption
            t_net.Text = Channel(ind).m_NetworkName
            t_prov.Text = Channel(ind).m_ProviderLabel
            t_serv.Text = Channel(ind).m_ServiceLabel
            ' CBool turns any nonzero m_Crypted into a checked box.
            c_crypted.Checked = CBool(Channel(ind).m_Crypted)
            c_icu.Checked = Channel(ind).m_IsCanUpdate
            c_IsAvcVideo.Checked = Channel(ind).m_bIsAvcVideo
            c_IsDVB_S2.Checked = Channel(ind).m_bIsDVB_S2
            c_IsAdultChannel.Checked = Channel(ind).m_bAdultChannel
            t_VPID.Text = Channel(ind).m_VideoPid.ToString
            t_PCRPID.Text = Channel(ind).m_ID.m_PCR.ToString
            t_AC3PID.Text = Channel(ind).m_AC3_PID.ToString
            t_PMTPID.Text = Channel(ind).m_PMT_PID.ToString
            t_ECMPID.Text = Channel(ind).m_ECM_PID.ToString
            t_LNB.Text = Channel(ind).m_ID.m_LNB.ToString

            ' Enum values are matched by their ToString names, so the combo items must stay in
            ' this order (AUT at 0 through FEC_9_10 at 9); a name not listed leaves the previous
            ' selection in place.
            Dim FEC As String = Channel(ind).m_FEC.ToString
            If FEC = "AUT" Then
                t_FEC.SelectedIndex = 0
            ElseIf FEC = "FEC_1_2" Then
                t_FEC.SelectedIndex = 1
            ElseIf FEC = "FEC_2_3" Then
                t_FEC.SelectedIndex = 2
            ElseIf FEC = "FEC_3_4" Then
                t_FEC.SelectedIndex = 3
            ElseIf FEC = "FEC_4_5" Then
                t_FEC.SelectedIndex = 4
            ElseIf FEC = "FEC_5_6" Then
                t_FEC.SelectedIndex = 5
            ElseIf FEC = "FEC_6_7" Then
                t_FEC.SelectedIndex = 6
            ElseIf FEC = "FEC_7_8" Then
                t_FEC.SelectedIndex = 7
            ElseIf FEC = "FEC_8_9" Then
                t_FEC.SelectedIndex = 8
            ElseIf FEC = "FEC_9_10" Then
                t_FEC.SelectedIndex = 9
            End If

            ' Unlike FEC and Action, any polarisation name other than the four listed falls
            ' through to index 4, so this combo never keeps a stale selection.
            Dim Polarisation As String = Channel(ind).m_Polar.ToString
            If Polarisation = "HORIZONTAL" Then
                t_Polar.SelectedIndex = 0
            ElseIf Polarisation = "VERTICAL" Then
                t_Polar.SelectedIndex = 1
            ElseIf Polarisation = "LEFT" Then
                t_Polar.SelectedIndex = 2
            ElseIf Polarisation = "RIGHT" Then
                t_Polar.SelectedIndex = 3
            Else
                t_Polar.SelectedIndex = 4
            End If

            ' An action name not listed keeps whatever index the combo already had from the
            ' previously shown channel.
            Dim action As String = Channel(ind).m_Action.ToString
            If action = "NULL" Then
                t_Action.SelectedIndex = 0
            ElseIf action = "ADD" Then
                t_Action.SelectedIndex = 1
            ElseIf action = "REPLACE" Then
                t_Action.SelectedIndex = 2
            ElseIf action = "REMOVE" Then
                t_Action.SelectedIndex = 3
            End If

            t_NID.Text = Channel(ind).m_ID.m_NID.ToString
            t_TID.Text = Channel(ind).m_ID.m_TID.ToString
            t_SID.Text = Channel(ind).m_ID.m_SID.ToString
            t_freq.Text = Channel(ind).m_ID.m_Freq.ToString
            t_SR.Text = Channel(ind).m_SybleRate.ToString
            t_SatPos.Text = Channel(ind).m_ID.m_SatPosition.ToString
            t_QAM.Text = Channel(ind).m_Qam.ToString
            t_SUBID.Text = Channel(ind).m_DeviceID_m_SubID.ToString
            t_TYPE.Text = Channel(ind).m_DeviceID_m_Type.ToString
            If Channel(ind).m_DeviceID_m_DllID = Nothing Then
                t_DLLID.Text = ""
            Else
                ' The value is encoded with UnicodeLib and the resulting bytes decoded with
                ' UTF8Lib, so the text shown depends on both encoders.
                t_DLLID.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_DeviceID_m_DllID))
            End If

            t_MultiCast.Text = Channel(ind).m_MulticastGroup1.ToString("D3") & "." & _
                               Channel(ind).m_MulticastGroup2.ToString("D3") & "." & _
                               Channel(ind).m_MulticastGroup3.ToString("D3") & "." & _
                               Channel(ind).m_MulticastGroup4.ToString("D3")
            t_Port.Text = Channel(ind).m_Port.ToString
            t_chnum.Text = Channel(ind).m_ChannelNumber.ToString
            t_ttext.Text = Channel(ind).m_TeletextPid.ToString
            ' m_CurrentAudio is used directly as the combo index; a value outside the combo's item
            ' range makes the SelectedIndex setter throw ArgumentOutOfRangeException.
            t_CurAPID.SelectedIndex = Convert.ToInt16(Channel(ind).m_CurrentAudio)

            ' Reads the stream at the current audio index, so m_LngStreams must have an entry at
            ' that position.
            t_apid_show.Text = Channel(ind).m_LngStreams(t_CurAPID.SelectedIndex).m_Pid.ToString
            ' Both branches give the same index for any value of 0 or more; only a SelectedIndex
            ' of -1 is turned into 0. For example, current audio 2 selects stream 2, and -1
            ' selects stream 0.
            If t_CurAPID.SelectedIndex > 0 Then
                t_LngStreams.SelectedIndex = t_CurAPID.SelectedIndex
            Else
                t_LngStreams.SelectedIndex = 0
            End If

            ' Must run after t_LngStreams.SelectedIndex is set, because RetrieveLSType reads that
            ' index to pick the stream type.
            RetrieveLSType()

            ' These fields show the stream chosen in t_LngStreams, which is the same as the
            ' current audio stream except when that index was -1.
            t_stype.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_SubType.ToString
            t_lng.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Language.ToString))
            t_cpid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_compostion_page_id_PageNumber.ToString
            t_ancpid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_ancillary_page_id_MagazineNumber.ToString
            t_apid.Text = Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_Pid.ToString


            t_lngstreamcnt.Text = Channel(ind).m_LngStreamCount.ToString

            ' Names map to combo indexes 0–17 and 128–139, so the combo needs at least 140 items
            ' for the upper names to be selectable.
            Dim servicetype As String = Channel(ind).m_Service_Type.ToString

            If servicetype = "RESERVED" Then
                t_Service_Type.SelectedIndex = 0
            ElseIf servicetype = "DIGITAL_TELEVISION_SERVICE" Then
                t_Service_Type.SelectedIndex = 1
            ElseIf servicetype = "DIGITAL_RADIO_SOUND_SERVICE" Then
                t_Service_Type.SelectedIndex = 2
            ElseIf servicetype = "TELETEXT_SERVICE" Then
                t_Service_Type.SelectedIndex = 3
            ElseIf servicetype = "NVOD_REFERENCE_SERVICE" Then
                t_Service_Type.SelectedIndex = 4
            ElseIf servicetype = "NVOD_TIME_SHIFTED_SERVICE" Then
                t_Service_Type.SelectedIndex = 5
            ElseIf servicetype = "MOSAIC_SERVICE" Then
                t_Service_Type.SelectedIndex = 6
            ElseIf servicetype = "PAL_CODED_SIGNAL" Then
                t_Service_Type.SelectedIndex = 7
            ElseIf servicetype = "SECAM_CODED_SIGNAL" Then
                t_Service_Type.SelectedIndex = 8
            ElseIf servicetype = "D_D2_MAC" Then
                t_Service_Type.SelectedIndex = 9
            ElseIf servicetype = "FM_RADIO" Then
                t_Service_Type.SelectedIndex = 10
            ElseIf servicetype = "NTSC_CODED_SIGNAL" Then
                t_Service_Type.SelectedIndex = 11
            ElseIf servicetype = "DATA_BROADCAST_SERVICE" Then
                t_Service_Type.SelectedIndex = 12
            ElseIf servicetype = "UNKNOWN_RESERVED_0013" Then
                t_Service_Type.SelectedIndex = 13
            ElseIf servicetype = "COMMON_INTERFACE_RESERVED" Then
                t_Service_Type.SelectedIndex = 14
            ElseIf servicetype = "RCS_MAP" Then
                t_Service_Type.SelectedIndex = 15
            ElseIf servicetype = "RCS_FLS" Then
                t_Service_Type.SelectedIndex = 16
            ElseIf servicetype = "DVB_MHP_SERVICE" Then
                t_Service_Type.SelectedIndex = 17

            ElseIf servicetype = "DOWNLOAD" Then
                t_Service_Type.SelectedIndex = 128
            ElseIf servicetype = "DOWNLOAD1" Then
                t_Service_Type.SelectedIndex = 129
            ElseIf servicetype = "DOWNLOAD2" Then
                t_Service_Type.SelectedIndex = 130
            ElseIf servicetype = "DOWNLOAD3" Then
                t_Service_Type.SelectedIndex = 131
            ElseIf servicetype = "DOWNLOAD4" Then
                t_Service_Type.SelectedIndex = 132
            ElseIf servicetype = "ZDF_DIGITEXT" Then
                t_Service_Type.SelectedIndex = 133
            ElseIf servicetype = "DATA" Then
                t_Service_Type.SelectedIndex = 134
            ElseIf servicetype = "PREMIERE_SPORT_INTERACTIVE" Then
                t_Service_Type.SelectedIndex = 135
            ElseIf servicetype = "DATA1" Then
                t_Service_Type.SelectedIndex = 136
            ElseIf servicetype = "KIOSQUE" Then
                t_Service_Type.SelectedIndex = 137
            ElseIf servicetype = "RADIO" Then
                t_Service_Type.SelectedIndex = 138
            ElseIf servicetype = "RADIO1" Then
                t_Service_Type.SelectedIndex = 139
            End If


            ' Values from 18 to 127 have no name in the chain above, so their number is used as
            ' the index directly; for example, a service type of 20 selects item 20. Values above
            ' 139 that match no name keep the previous selection.
            If Convert.ToInt16(Channel(ind).m_Service_Type) > 17 And _
                Convert.ToInt16(Channel(ind).m_Service_Type) < 128 Then
                t_Service_Type.SelectedIndex = Convert.ToInt16(Channel(ind).m_Service_Type)
            End If

            ' Updates the service status display for ind; the two-selection branch below hides the
            ' same status pictures.
            do_check_ServiceStatus(True, False, False, ind)

            ' Enables every control that the two-selection branch disables, and also turns bt_Add
            ' and bt_Apply_lngstream back on.
            t_ServiceStatus.Enabled = True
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
            t_Service_Type.Enabled = True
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
            t_CurAPID.Enabled = True
            t_searchstring.Enabled = True
            bt_Search.Enabled = True
            bt_Delete.Enabled = True
            bt_Modify.Enabled = True
            bt_Add.Enabled = True
            bt_Apply_lngstream.Enabled = True
            ' Str puts a leading space before a positive number, so the label reads " 1 channel
            ' selected".
            l_selected_channels.Text = Str(listview_channel.SelectedItems.Count) + " channel selected"

        ElseIf listview_channel.SelectedItems.Count > 1 Then

            ' With three or more rows selected, only the label changes; fields and buttons keep
            ' the state left by the previous selection.
            If listview_channel.SelectedItems.Count > 2 Then
                l_selected_channels.Text = Str(listview_channel.SelectedItems.Count) + " channels selected"
                Exit Sub
            End If
            ' Exactly two rows are selected: per-channel fields are disabled, but they still show
            ' the last single channel's values.
            t_ServiceStatus.Enabled = False
            t_cap.Enabled = False
            t_serv.Enabled = False
            t_prov.Enabled = False
            t_net.Enabled = False
            c_icu.Enabled = False
            c_crypted.Enabled = False
            t_Polar.Enabled = False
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
            t_Service_Type.Enabled = False
            t_Action.Enabled = False
            t_AC3PID.Enabled = False
            t_PCRPID.Enabled = False
            t_PMTPID.Enabled = False
            t_ECMPID.Enabled = False
            t_VPID.Enabled = False
            t_ttext.Enabled = False
            t_lngstreamcnt.Enabled = False
            t_CurAPID.Enabled = False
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

            ' With no single channel in view, all status pictures are hidden.
            p_v_green.Visible = False
            p_v_red.Visible = False
            p_r_green.Visible = False
            p_r_red.Visible = False
            p_d_green.Visible = False
            p_d_red.Visible = False
            p_unknown.Visible = False

            ' Search, delete and modify stay available for a two-row selection, while adding and
            ' applying language streams are switched off.
            t_searchstring.Enabled = True
            bt_Search.Enabled = True
            bt_Delete.Enabled = True
            bt_Add.Enabled = False
            bt_Modify.Enabled = True
            bt_Apply_lngstream.Enabled = False
            l_selected_channels.Text = Str(listview_channel.SelectedItems.Count) + " channels selected"

        End If
    End Sub

	''' <summary>
	''' Checks the radio button for the stream type of the language stream selected in t_LngStreams,
	''' and relabels l_apid, l_ancpid and l_comppid to suit that type. When ind is 0 nothing is
	''' changed.
	''' </summary>
	Sub RetrieveLSType()
		If ind = 0 Then
			Exit Sub
		End If
		' A SelectedIndex of -1 would be an invalid array index, so it is moved to the first
		' stream.
		If t_LngStreams.SelectedIndex < 0 Then t_LngStreams.SelectedIndex = 0
		' Asc takes the character code of m_StreamType; only codes 1 to 6 are handled, and any
		' other code leaves the radio buttons and labels as they were.
		Select Case Asc(Channel(ind).m_LngStreams(t_LngStreams.SelectedIndex).m_StreamType)
			Case 1 'audio
				o_audio.Checked = True
				l_apid.Text = "APID"
				l_ancpid.Text = "not used?"
				l_comppid.Text = "not used?"
			Case 2 'sub
				o_sub.Checked = True
				l_apid.Text = "PID"
				l_ancpid.Text = "Anc PID"
				l_comppid.Text = "Comp PID"
			Case 3 'ttext
				o_ttext.Checked = True
				l_apid.Text = "PID"
				l_ancpid.Text = "Anc PID"
				l_comppid.Text = "Comp PID"
			Case 4 'ac3
				o_AC3.Checked = True
				l_apid.Text = "APID"
				l_ancpid.Text = "not used?"
				l_comppid.Text = "not used?"
			' For CA streams the same three text boxes are relabelled to hold ECM, CA type and EMM
			' values instead of PIDs.
			Case 5 'CA
				o_CA.Checked = True
				l_apid.Text = "ECM"
				l_ancpid.Text = "CA Type"
				l_comppid.Text = "EMM"
			Case 6
				o_dvbBin.Checked = True
				l_apid.Text = "PgDVBBin"
				l_ancpid.Text = "not used?"
				l_comppid.Text = "not used?"
		End Select
	End Sub


End Class
