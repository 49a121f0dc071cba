' Copies one selected channel between the editor's controls and its record in the Channel array,
' field by field. For each field, an enabled control is the source and its value is parsed, padded
' or mapped into the record; a disabled control is the target and is refilled from the stored
' value. The record is found through the selected list item's text and kept in the form-level ind,
' which the final status check also receives. Numeric boxes are first rewritten through Str2Int,
' so the box shows exactly the text that the following conversion parses.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Imports System

Partial Public Class form_progedit
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' i indexes listview_channel.SelectedItems, not Channel. chnum_automatic makes each call bump
	''' the channel number box for the next call. cap2service_automatic picks how caption and
	''' service label relate: 0 keeps them independent, 1 derives the label from the caption, 2
	''' derives both from the service label; any other value leaves both untouched.
	''' </summary>
	Sub PutSelectedItems2Fields(ByVal i As Integer, ByVal chnum_automatic As Boolean, ByVal cap2service_automatic As Integer)
		Dim service_type_sts As String
		Dim polar_sts As String
		Dim fec_sts As String
		Dim action_sts As String
		
		' The item's text, not its list position, holds the Channel index. ind is a form field
		' rather than a local, so it still names this record after the method returns.
		ind = CInt(listview_channel.SelectedItems(i).Text) 'index for the selected channel within channel(index)
		
		' Normalises the box even when it is disabled; the disabled branch then overwrites it with
		' the stored number.
		t_chnum.Text = CStr(Str2Int(t_chnum.Text))
		If t_chnum.Enabled = True Then
			Channel(ind).m_ChannelNumber = CInt(Str2Int(t_chnum.Text) & New String(Chr(0), 64 - Len(Str2Int(t_chnum.Text))))
			If chnum_automatic = True Then
				' Bumping the box after storing means a following call for the next selected item
				' takes the next number: a box holding 5 stores 5 and leaves 6.
				t_chnum.Text = CStr(CInt(Str2Int(t_chnum.Text)) + 1)
			End If
		Else
			t_chnum.Text = CStr(Channel(ind).m_ChannelNumber)
		End If
		
		If cap2service_automatic = 0 Then
			If t_cap.Enabled = True Then
				' Caption is stored as exactly 64 characters, with Chr(0) filling the tail: "ABC"
				' becomes "ABC" plus 61 nulls. Text longer than 64 gives a negative count, which
				' the String constructor rejects with an exception.
				Channel(ind).m_Caption = t_cap.Text & New String(Chr(0), 64 - Len(t_cap.Text))
			Else
				t_cap.Text = Channel(ind).m_Caption
			End If
			
			If t_serv.Enabled = True Then
				' Service label uses the same scheme at a fixed width of 32.
				Channel(ind).m_ServiceLabel = t_serv.Text & New String(Chr(0), 32 - Len(t_serv.Text))
			Else
				t_serv.Text = Channel(ind).m_ServiceLabel
			End If
		ElseIf cap2service_automatic = 1 Then 
			If t_cap.Enabled = True Then
				Channel(ind).m_Caption = t_cap.Text & New String(Chr(0), 64 - Len(t_cap.Text))
				' VB.Left caps the label at 32 characters before padding, so a 40-character
				' caption yields its first 32 characters with no nulls. In this mode t_serv is
				' never read or refreshed.
				Channel(ind).m_ServiceLabel = VB.Left(t_cap.Text, 32) & New String(Chr(0), 32 - Len(VB.Left(t_cap.Text, 32)))
			Else
				' With the caption box locked, the stored caption is copied across unchanged, with
				' its 64-character padding.
				Channel(ind).m_ServiceLabel = Channel(ind).m_Caption
			End If
		ElseIf cap2service_automatic = 2 Then 
			If t_serv.Enabled = True Then
				' The one service text feeds both fields, padded to 64 for the caption and 32 for
				' the label. The 32-character limit on t_serv.Text therefore applies to both.
				Channel(ind).m_Caption = t_serv.Text & New String(Chr(0), 64 - Len(t_serv.Text))
				Channel(ind).m_ServiceLabel = t_serv.Text & New String(Chr(0), 32 - Len(t_serv.Text))
			Else
				' Rebuilds the caption from the stored label: a 32-character label gains 32 nulls
				' to reach 64. Neither box is refreshed in modes 1 and 2.
				Channel(ind).m_Caption = Channel(ind).m_ServiceLabel & New String(Chr(0), 64 - Len(Channel(ind).m_ServiceLabel))
			End If
		End If
		If t_net.Enabled = True Then
			Channel(ind).m_NetworkName = t_net.Text & New String(Chr(0), 32 - Len(t_net.Text))
		Else
			t_net.Text = Channel(ind).m_NetworkName
		End If
		
		If t_Service_Type.Enabled = True Then
			' The combo text is matched against enum member names. Text matching none of them,
			' including the plain numeric entries, leaves m_Service_Type as it was before the
			' range check below.
			service_type_sts = t_Service_Type.Text
			Select Case service_type_sts
				Case "RESERVED"
					Channel(ind).m_Service_Type = SERVICE_TYPE.RESERVED
					
				Case "DIGITAL_TELEVISION_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DIGITAL_TELEVISION_SERVICE
					
				Case "DIGITAL_RADIO_SOUND_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
					
				Case "TELETEXT_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.TELETEXT_SERVICE
					
				Case "NVOD_REFERENCE_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.NVOD_REFERENCE_SERVICE
					
				Case "NVOD_TIME_SHIFTED_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.NVOD_TIME_SHIFTED_SERVICE
					
				Case "MOSAIC_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.MOSAIC_SERVICE
					
				Case "PAL_CODED_SIGNAL"
					Channel(ind).m_Service_Type = SERVICE_TYPE.PAL_CODED_SIGNAL
					
				Case "SECAM_CODED_SIGNAL"
					Channel(ind).m_Service_Type = SERVICE_TYPE.SECAM_CODED_SIGNAL
					
				Case "D_D2_MAC"
					Channel(ind).m_Service_Type = SERVICE_TYPE.D_D2_MAC
					
				Case "FM_RADIO"
					Channel(ind).m_Service_Type = SERVICE_TYPE.FM_RADIO
					
				Case "NTSC_CODED_SIGNAL"
					Channel(ind).m_Service_Type = SERVICE_TYPE.NTSC_CODED_SIGNAL
					
				Case "DATA_BROADCAST_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DATA_BROADCAST_SERVICE
					
				Case "UNKNOWN_RESERVED_0013"
					Channel(ind).m_Service_Type = SERVICE_TYPE.UNKNOWN_RESERVED_0013
					
				Case "COMMON_INTERFACE_RESERVED"
					Channel(ind).m_Service_Type = SERVICE_TYPE.COMMON_INTERFACE_RESERVED
					
				Case "RCS_MAP"
					Channel(ind).m_Service_Type = SERVICE_TYPE.RCS_MAP
					
				Case "RCS_FLS"
					Channel(ind).m_Service_Type = SERVICE_TYPE.RCS_FLS
					
				Case "DVB_MHP_SERVICE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DVB_MHP_SERVICE
					
				Case "DOWNLOAD"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DOWNLOAD
					
				Case "DOWNLOAD1"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DOWNLOAD1
					
				Case "DOWNLOAD2"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DOWNLOAD2
					
				Case "DOWNLOAD3"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DOWNLOAD3
					
				Case "DOWNLOAD4"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DOWNLOAD4
					
				Case "ZDF_DIGITEXT"
					Channel(ind).m_Service_Type = SERVICE_TYPE.ZDF_DIGITEXT
					
				Case "DATA"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DATA
					
				Case "PREMIERE_SPORT_INTERACTIVE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.PREMIERE_SPORT_INTERACTIVE
					
				Case "DATA1"
					Channel(ind).m_Service_Type = SERVICE_TYPE.DATA1
					
				Case "KIOSQUE"
					Channel(ind).m_Service_Type = SERVICE_TYPE.KIOSQUE
					
				Case "RADIO"
					Channel(ind).m_Service_Type = SERVICE_TYPE.RADIO
					
				Case "RADIO1"
					Channel(ind).m_Service_Type = SERVICE_TYPE.RADIO1
					
			End Select
			' Positions 18 to 127 have no named case, so the selected position itself becomes the
			' numeric type: position 40 stores 40. This overrides any name match above.
			If t_Service_Type.SelectedIndex > 17 And t_Service_Type.SelectedIndex < 128 Then
				Channel(ind).m_Service_Type = t_Service_Type.SelectedIndex
			End If
		Else
			' The reverse mapping shows that list positions equal numeric service types: named
			' values run 0 to 17, then DOWNLOAD starts at 128, and 18 to 127 select their own
			' position. Any other stored value with no matching name leaves the selection as it was.
			service_type_sts = Channel(ind).m_Service_Type.ToString()
			Select Case service_type_sts
				Case "RESERVED"
					t_Service_Type.SelectedIndex = 0
					
				Case "DIGITAL_TELEVISION_SERVICE"
					t_Service_Type.SelectedIndex = 1
					
				Case "DIGITAL_RADIO_SOUND_SERVICE"
					t_Service_Type.SelectedIndex = 2
					
				Case "TELETEXT_SERVICE"
					t_Service_Type.SelectedIndex = 3
					
				Case "NVOD_REFERENCE_SERVICE"
					t_Service_Type.SelectedIndex = 4
					
				Case "NVOD_TIME_SHIFTED_SERVICE"
					t_Service_Type.SelectedIndex = 5
					
				Case "MOSAIC_SERVICE"
					t_Service_Type.SelectedIndex = 6
					
				Case "PAL_CODED_SIGNAL"
					t_Service_Type.SelectedIndex = 7
					
				Case "SECAM_CODED_SIGNAL"
					t_Service_Type.SelectedIndex = 8
					
				Case "D_D2_MAC"
					t_Service_Type.SelectedIndex = 9
					
				Case "FM_RADIO"
					t_Service_Type.SelectedIndex = 10
					
				Case "NTSC_CODED_SIGNAL"
					t_Service_Type.SelectedIndex = 11
					
				Case "DATA_BROADCAST_SERVICE"
					t_Service_Type.SelectedIndex = 12
					
				Case "UNKNOWN_RESERVED_0013"
					t_Service_Type.SelectedIndex = 13
					
				Case "COMMON_INTERFACE_RESERVED"
					t_Service_Type.SelectedIndex = 14
					
				Case "RCS_MAP"
					t_Service_Type.SelectedIndex = 15
					
				Case "RCS_FLS"
					t_Service_Type.SelectedIndex = 16
					
				Case "DVB_MHP_SERVICE"
					t_Service_Type.SelectedIndex = 17
					
				Case "DOWNLOAD"
					t_Service_Type.SelectedIndex = 128
					
				Case "DOWNLOAD1"
					t_Service_Type.SelectedIndex = 129
					
				Case "DOWNLOAD2"
					t_Service_Type.SelectedIndex = 130
					
				Case "DOWNLOAD3"
					t_Service_Type.SelectedIndex = 131
					
				Case "DOWNLOAD4"
					t_Service_Type.SelectedIndex = 132
					
				Case "ZDF_DIGITEXT"
					t_Service_Type.SelectedIndex = 133
					
				Case "DATA"
					t_Service_Type.SelectedIndex = 134
					
				Case "PREMIERE_SPORT_INTERACTIVE"
					t_Service_Type.SelectedIndex = 135
					
				Case "DATA1"
					t_Service_Type.SelectedIndex = 136
					
				Case "KIOSQUE"
					t_Service_Type.SelectedIndex = 137
					
				Case "RADIO"
					t_Service_Type.SelectedIndex = 138
					
				Case "RADIO1"
					t_Service_Type.SelectedIndex = 139
					
			End Select
			If Channel(ind).m_Service_Type > 17 And Channel(ind).m_Service_Type < 128 Then
				t_Service_Type.SelectedIndex = Channel(ind).m_Service_Type
			End If
		End If
		
		If t_prov.Enabled = True Then
			' Provider label is null-padded to a fixed 32 characters like the network name.
			Channel(ind).m_ProviderLabel = t_prov.Text & New String(Chr(0), 32 - Len(t_prov.Text))
		Else
			t_prov.Text = Channel(ind).m_ProviderLabel
		End If
		
		If c_crypted.Enabled = True Then
			' CByte(True) is 255 in VB, so the byte holds 255 or 0. On the way back, CBool treats
			' any non-zero byte as checked.
			Channel(ind).m_Crypted = CByte(c_crypted.Checked)
		Else
			c_crypted.Checked = CBool(Channel(ind).m_Crypted)
		End If
		
		If c_icu.Enabled = True Then
			Channel(ind).m_IsCanUpdate = c_icu.Checked
		Else
			c_icu.Checked = Channel(ind).m_IsCanUpdate
		End If
		
		If c_IsAvcVideo.Enabled = True Then
			Channel(ind).m_bIsAvcVideo = c_IsAvcVideo.Checked
		Else
			c_IsAvcVideo.Checked = Channel(ind).m_bIsAvcVideo
		End If
		
		If c_IsDVB_S2.Enabled = True Then
			Channel(ind).m_bIsDVB_S2 = c_IsDVB_S2.Checked
		Else
			c_IsDVB_S2.Checked = Channel(ind).m_bIsDVB_S2
		End If
		
		If c_IsAdultChannel.Enabled = True Then
			Channel(ind).m_bAdultChannel = c_IsAdultChannel.Checked
		Else
			c_IsAdultChannel.Checked = Channel(ind).m_bAdultChannel
		End If
		
		
		If t_VPID.Enabled = True Then
			' Each numeric box follows the same pattern. The normalised text is converted with the
			' field's own type, so CUShort accepts only 0 to 65535 and throws OverflowException
			' outside that range.
			t_VPID.Text = CStr(Str2Int(t_VPID.Text))
			Channel(ind).m_VideoPid = CUShort(t_VPID.Text)
		Else
			t_VPID.Text = CStr(Channel(ind).m_VideoPid)
		End If
		
		If t_PCRPID.Enabled = True Then
			t_PCRPID.Text = CStr(Str2Int(t_PCRPID.Text))
			Channel(ind).m_ID.m_PCR = CUShort(t_PCRPID.Text)
		Else
			t_PCRPID.Text = CStr(Channel(ind).m_ID.m_PCR)
		End If
		
		If t_AC3PID.Enabled = True Then
			t_AC3PID.Text = CStr(Str2Int(t_AC3PID.Text))
			Channel(ind).m_AC3_PID = CUShort(t_AC3PID.Text)
		Else
			t_AC3PID.Text = CStr(Channel(ind).m_AC3_PID)
		End If
		
		If t_PMTPID.Enabled = True Then
			t_PMTPID.Text = CStr(Str2Int(t_PMTPID.Text))
			Channel(ind).m_PMT_PID = CUShort(t_PMTPID.Text)
		Else
			t_PMTPID.Text = CStr(Channel(ind).m_PMT_PID)
		End If
		
		If t_ECMPID.Enabled = True Then
			t_ECMPID.Text = CStr(Str2Int(t_ECMPID.Text))
			Channel(ind).m_ECM_PID = CUShort(t_ECMPID.Text)
		Else
			t_ECMPID.Text = CStr(Channel(ind).m_ECM_PID)
		End If
		
		If t_QAM.Enabled = True Then
			t_QAM.Text = CStr(Str2Int(t_QAM.Text))
			' QAM, sub-ID, TID, SID and NID use CUInt, so negative text throws here. Symbol rate
			' and frequency use CInt and accept negatives.
			Channel(ind).m_Qam = CUInt(t_QAM.Text)
		Else
			t_QAM.Text = CStr(Channel(ind).m_Qam)
		End If
		
		If t_SUBID.Enabled = True Then
			t_SUBID.Text = CStr(Str2Int(t_SUBID.Text))
			Channel(ind).m_DeviceID_m_SubID = CUInt(t_SUBID.Text)
		Else
			t_SUBID.Text = CStr(Channel(ind).m_DeviceID_m_SubID)
		End If
		
		If t_TYPE.Enabled = True Then
			t_TYPE.Text = CStr(Str2Int(t_TYPE.Text))
			Channel(ind).m_DeviceID_m_Type = CUShort(t_TYPE.Text)
		Else
			t_TYPE.Text = CStr(Channel(ind).m_DeviceID_m_Type)
		End If
		
		If t_DLLID.Enabled = True Then
			' The text is padded to 8 characters, then encoded with UTF8Lib and decoded with
			' UnicodeLib. The read-back path reverses the two, so both directions must change
			' together.
			Channel(ind).m_DeviceID_m_DllID = UnicodeLib.GetString(UTF8Lib.GetBytes(t_DLLID.Text & New String(Chr(0), 8 - Len(t_DLLID.Text))))
		Else
			' VB's = treats Nothing and "" alike, so an unset ID shows as an empty box instead of
			' being decoded.
			If Channel(ind).m_DeviceID_m_DllID = vbNullString Then
				t_DLLID.Text = ""
			Else
				t_DLLID.Text = UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(ind).m_DeviceID_m_DllID))
			End If
		End If
		
		If t_MultiCast.Enabled = True Then
			Channel(ind).m_MulticastGroup1 = CByte(Str2Int(Mid(t_MultiCast.Text, 1, 3)))
			Channel(ind).m_MulticastGroup2 = CByte(Str2Int(Mid(t_MultiCast.Text, 5, 3)))
			Channel(ind).m_MulticastGroup3 = CByte(Str2Int(Mid(t_MultiCast.Text, 9, 3)))
			Channel(ind).m_MulticastGroup4 = CByte(Str2Int(Mid(t_MultiCast.Text, 13, 3)))
		Else
			' "D3" pads each octet to three digits so the positions read above line up on the next
			' edit.
			t_MultiCast.Text = Channel(ind).m_MulticastGroup1.ToString("D3") & "." & Channel(ind).m_MulticastGroup2.ToString("D3") & "." & Channel(ind).m_MulticastGroup3.ToString("D3") & "." & Channel(ind).m_MulticastGroup4.ToString("D3")
		End If
		
		If t_Port.Enabled = True Then
			t_Port.Text = CStr(Str2Int(t_Port.Text))
			Channel(ind).m_Port = CUShort(t_Port.Text)
		Else
			t_Port.Text = CStr(Channel(ind).m_Port)
		End If
		
		If t_SR.Enabled = True Then
			t_SR.Text = CStr(Str2Int(t_SR.Text))
			Channel(ind).m_SybleRate = CInt(t_SR.Text)
		Else
			t_SR.Text = CStr(Channel(ind).m_SybleRate)
		End If
		
		If t_TID.Enabled = True Then
			t_TID.Text = CStr(Str2Int(t_TID.Text))
			Channel(ind).m_ID.m_TID = CUInt(t_TID.Text)
		Else
			t_TID.Text = CStr(Channel(ind).m_ID.m_TID)
		End If
		
		If t_SID.Enabled = True Then
			t_SID.Text = CStr(Str2Int(t_SID.Text))
			Channel(ind).m_ID.m_SID = CUInt(t_SID.Text)
		Else
			t_SID.Text = CStr(Channel(ind).m_ID.m_SID)
		End If
		
		If t_NID.Enabled = True Then
			t_NID.Text = CStr(Str2Int(t_NID.Text))
			Channel(ind).m_ID.m_NID = CUInt(t_NID.Text)
		Else
			t_NID.Text = CStr(Channel(ind).m_ID.m_NID)
		End If
		
		If t_Polar.Enabled = True Then
			' Positions 0 to 3 map to named polarisations. Any other position, including -1 when
			' nothing is selected, stores UNKNOWN.
			Select Case t_Polar.SelectedIndex
				Case 0
					Channel(ind).m_Polar = POLAR_TYPE.HORIZONTAL
					
				Case 1
					Channel(ind).m_Polar = POLAR_TYPE.VERTICAL
					
				Case 2
					Channel(ind).m_Polar = POLAR_TYPE.LEFT
					
				Case 3
					Channel(ind).m_Polar = POLAR_TYPE.RIGHT
					
				Case Else
					Channel(ind).m_Polar = POLAR_TYPE.UNKNOWN
					
			End Select
		Else
			polar_sts = Channel(ind).m_Polar.ToString()
			Select Case polar_sts
				Case "HORIZONTAL"
					t_Polar.SelectedIndex = 0
					
				Case "VERTICAL"
					t_Polar.SelectedIndex = 1
					
				Case "LEFT"
					t_Polar.SelectedIndex = 2
					
				Case "RIGHT"
					t_Polar.SelectedIndex = 3
					
				Case Else
					' Any stored value outside the four names selects position 4, the counterpart
					' of UNKNOWN above.
					t_Polar.SelectedIndex = 4
					
			End Select
		End If
		
		If t_FEC.Enabled = True Then
			' There is no Case Else, so a position outside 0 to 9, such as -1, leaves the stored
			' FEC unchanged.
			Select Case t_FEC.SelectedIndex
				Case 0
					Channel(ind).m_FEC = FEC_TYPE.AUT
					
				Case 1
					Channel(ind).m_FEC = FEC_TYPE.FEC_1_2
					
				Case 2
					Channel(ind).m_FEC = FEC_TYPE.FEC_2_3
					
				Case 3
					Channel(ind).m_FEC = FEC_TYPE.FEC_3_4
					
				Case 4
					Channel(ind).m_FEC = FEC_TYPE.FEC_4_5
					
				Case 5
					Channel(ind).m_FEC = FEC_TYPE.FEC_5_6
					
				Case 6
					Channel(ind).m_FEC = FEC_TYPE.FEC_6_7
					
				Case 7
					Channel(ind).m_FEC = FEC_TYPE.FEC_7_8
					
				Case 8
					Channel(ind).m_FEC = FEC_TYPE.FEC_8_9
					
				Case 9
					Channel(ind).m_FEC = FEC_TYPE.FEC_9_10
					
			End Select
		Else
			fec_sts = Channel(ind).m_FEC.ToString()
			' An unmatched FEC name leaves the combo's selection as it was.
			Select Case fec_sts
				Case "AUT"
					t_FEC.SelectedIndex = 0
					
				Case "FEC_1_2"
					t_FEC.SelectedIndex = 1
					
				Case "FEC_2_3"
					t_FEC.SelectedIndex = 2
					
				Case "FEC_3_4"
					t_FEC.SelectedIndex = 3
					
				Case "FEC_4_5"
					t_FEC.SelectedIndex = 4
					
				Case "FEC_5_6"
					t_FEC.SelectedIndex = 5
					
				Case "FEC_6_7"
					t_FEC.SelectedIndex = 6
					
				Case "FEC_7_8"
					t_FEC.SelectedIndex = 7
					
				Case "FEC_8_9"
					t_FEC.SelectedIndex = 8
					
				Case "FEC_9_10"
					t_FEC.SelectedIndex = 9
					
			End Select
		End If
		
		If t_Action.Enabled = True Then
			' As with FEC, an unselected or unexpected position keeps the previous action.
			Select Case t_Action.SelectedIndex
				Case 0
					Channel(ind).m_Action = ACTION_TYPE.NULL
					
				Case 1
					Channel(ind).m_Action = ACTION_TYPE.ADD
					
				Case 2
					Channel(ind).m_Action = ACTION_TYPE.REPLACE
					
				Case 3
					Channel(ind).m_Action = ACTION_TYPE.REMOVE
					
			End Select
		Else
			action_sts = Channel(ind).m_Action.ToString()
			Select Case action_sts
				Case "NULL"
					t_Action.SelectedIndex = 0
					
				Case "ADD"
					t_Action.SelectedIndex = 1
					
				Case "REPLACE"
					t_Action.SelectedIndex = 2
					
				Case "REMOVE"
					t_Action.SelectedIndex = 3
					
			End Select
		End If
		
		If t_LNB.Enabled = True Then
			t_LNB.Text = CStr(Str2Int(t_LNB.Text))
			Channel(ind).m_ID.m_LNB = CUShort(t_LNB.Text)
		Else
			t_LNB.Text = CStr(Channel(ind).m_ID.m_LNB)
		End If
		
		If t_SatPos.Enabled = True Then
			t_SatPos.Text = CStr(Str2Int(t_SatPos.Text))
			Channel(ind).m_ID.m_SatPosition = CUShort(t_SatPos.Text)
		Else
			t_SatPos.Text = CStr(Channel(ind).m_ID.m_SatPosition)
		End If
		
		If t_freq.Enabled = True Then
			t_freq.Text = CStr(Str2Int(t_freq.Text))
			Channel(ind).m_ID.m_Freq = CInt(t_freq.Text)
		Else
			t_freq.Text = CStr(Channel(ind).m_ID.m_Freq)
		End If
		
		If t_ttext.Enabled = True Then
			t_ttext.Text = CStr(Str2Int(t_ttext.Text))
			Channel(ind).m_TeletextPid = CUShort(t_ttext.Text)
		Else
			t_ttext.Text = CStr(Channel(ind).m_TeletextPid)
		End If
		
		If t_lngstreamcnt.Enabled = True Then
			t_lngstreamcnt.Text = CStr(Str2Int(t_lngstreamcnt.Text))
			' Stream count must fit a byte, 0 to 255, or CByte throws.
			Channel(ind).m_LngStreamCount = CByte(t_lngstreamcnt.Text)
		Else
			t_lngstreamcnt.Text = CStr(Channel(ind).m_LngStreamCount)
		End If
		
		If t_CurAPID.Enabled = True Then
			' With nothing selected, SelectedIndex is -1, which CByte rejects with
			' OverflowException; an audio entry must be selected while this control is enabled.
			Channel(ind).m_CurrentAudio = CByte(t_CurAPID.SelectedIndex)
		Else
			' The stored byte must be a valid position in the combo, or the SelectedIndex
			' assignment throws ArgumentOutOfRangeException.
			t_CurAPID.SelectedIndex = CShort(Channel(ind).m_CurrentAudio)
		End If
		
		' Runs last so it sees the record after every field above has been written or read back,
		' using the same ind.
		do_check_ServiceStatus(True, True, False, ind)
	End Sub
End Class
