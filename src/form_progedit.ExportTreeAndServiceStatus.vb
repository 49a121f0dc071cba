' Writes a per-bouquet text export of the channel tree, and works out whether a channel is TV,
' radio or data and whether it is free or encrypted, both for the edit form's indicators and for
' the stored channel records. The export walks every tree entry and looks up its record in the
' Channel array by SID, TID and NID. It then renders the columns named in Start_ExportField, each
' followed by Start_ExportSeparator, as one LF-terminated line per entry. The status check runs
' only when Start_CheckServiceStatus is above 0, and reruns when the encryption box changes or the
' video PID box loses focus. The remaining helpers blank the form's text fields and reset its
' choices to defaults.
Imports System.Text

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

	Public Function CommandExportChannelListTree(ByVal ExportFile As String)

		' FileMode.Create replaces any existing file, so when HeaderTree has no items the result
		' is an empty file.
		Dim fs As New System.IO.FileStream(ExportFile, System.IO.FileMode.Create)
        Using sw As New System.IO.StreamWriter(fs)

		' Numbers entries across all trees in output order, starting at 1; it advances only when a
		' Bouqet_# column is written, so it never moves if that column isn't configured.
		Dim bouquet_entry_no As Integer = 1
		Dim i As Integer
		Dim j As Integer


		If HeaderTree.m_ItemCount > 0 Then
			' Trees, their entries and the Channel records are all indexed from 1.
			For i = 1 To HeaderTree.m_ItemCount
				For j = 1 To ChannelTree(i).m_ChannelsCount
                    Dim l As Integer
                    Dim CH_Line_String As String = ""
					' Linear search of the channel list for each tree entry; a match needs SID,
					' TID and NID all equal, while satellite position and frequency are not
					' compared.
					For l = 1 To Header.m_ItemCount

						' Cleared on every pass, so the built line survives only because a match
						' ends the loop right after building it.
						CH_Line_String = ""
						If Channel(l).m_ID.m_SID = ChannelTree(i).m_ChannelsInTree(j).m_SID And Channel(l).m_ID.m_TID = ChannelTree(i).m_ChannelsInTree(j).m_TID And Channel(l).m_ID.m_NID = ChannelTree(i).m_ChannelsInTree(j).m_NID Then

							CH_Line_String = ""
                            Dim k As Integer
							' Columns follow the configured order and the first empty slot ends
							' the list, so there are at most 100. Every column, the last one
							' included, is followed by the separator: SID 28 and caption ABC with
							' separator ";" give 00028;ABC;.
							For k = 1 To 100   'Anzahl der Expordatenfelder
								If Start_ExportField(k) = vbNullString Then Exit For
								' Names are compared exactly; a name that matches no branch adds
								' nothing, not even a separator.
								If Start_ExportField(k) = "Bouqet_#" Then
									CH_Line_String = CH_Line_String & CStr(bouquet_entry_no) & Start_ExportSeparator
									bouquet_entry_no += 1
								ElseIf Start_ExportField(k) = "Bouqet_Name" Then
									CH_Line_String = CH_Line_String & Replace((ChannelTree(i).m_Caption), CChar(vbNullChar), "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "#" Then
									' # is the record's 1-based position in the Channel array, not
									' its place in the tree.
									CH_Line_String = CH_Line_String & CStr(l) & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Typ" Then
									' D formats pad with zeros to a minimum width and never
									' truncate: status 3 with D2 gives 03, and channel number 12
									' with D5 gives 00012.
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_ServiceStatus).ToString("D2") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Ch #" Then
									CH_Line_String = CH_Line_String & Channel(l).m_ChannelNumber.ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Caption" Then
									CH_Line_String = CH_Line_String & Replace((Channel(l).m_Caption), CChar(vbNullChar), "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Service" Then
									CH_Line_String = CH_Line_String & Replace((Channel(l).m_ServiceLabel), CChar(vbNullChar), "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Provider" Then
									CH_Line_String = CH_Line_String & Replace((Channel(l).m_ProviderLabel), CChar(vbNullChar), "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Network" Then
									CH_Line_String = CH_Line_String & Replace((Channel(l).m_NetworkName), CChar(vbNullChar), "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "SatPos" Then
									' Pads by hand to five characters, so position 192 gives
									' 00192; a value longer than five characters makes the count
									' negative, which the String constructor rejects.
									CH_Line_String = CH_Line_String & New String("0", 5 - Len(CStr(Channel(l).m_ID.m_SatPosition))) & CStr(Channel(l).m_ID.m_SatPosition) & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "LNB" Then
									CH_Line_String = CH_Line_String & Channel(l).m_ID.m_LNB.ToString("D2") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Freq" Then
									' Frequency only gets a two-digit minimum here, unlike the
									' eight digits used in the not-found line.
									CH_Line_String = CH_Line_String & Channel(l).m_ID.m_Freq.ToString("D2") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Polar" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_Polar).ToString("D1") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Sym.Rate" Then
									CH_Line_String = CH_Line_String & Channel(l).m_SybleRate.ToString("D8") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "FEC" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_FEC).ToString("D3") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "SID" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_ID.m_SID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "TID" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_ID.m_TID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "NID" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_ID.m_NID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "QAM" Then
									' QAM is padded the same way, to ten characters.
									CH_Line_String = CH_Line_String & New String("0", 10 - Len(CStr(Channel(l).m_Qam))) & CStr(Channel(l).m_Qam) & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Udat" Then
									' Each flag field writes its stored value, 1 or 0; Cryp the
									' stored byte.
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_IsCanUpdate).ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Cryp" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_Crypted).ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "AVC" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_bIsAvcVideo).ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "DVB-S2" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_bIsDVB_S2).ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Adult" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_bAdultChannel).ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "PMT" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_PMT_PID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "VID" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_VideoPid).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "PCR" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_ID.m_PCR).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "AC3" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_AC3_PID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "TXT" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_TeletextPid).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "ECM" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_ECM_PID).ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "SUBID" Then
									CH_Line_String = CH_Line_String & Convert.ToInt32(Channel(l).m_DeviceID_m_SubID).ToString("D4") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "TYPE" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_DeviceID_m_Type).ToString("D1") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "DLLID" Then
									' The DLL ID text is turned into bytes through UnicodeLib,
									' read back through UTF8Lib, and then has its null characters
									' dropped.
									CH_Line_String = CH_Line_String & Replace(UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(l).m_DeviceID_m_DllID.ToString)), vbNullChar, "") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "CurAPID" Then
									' Writes the PID of the stream that m_CurrentAudio selects in
									' m_LngStreams: current audio 0 whose PID is 101 gives 00101.
									CH_Line_String = CH_Line_String & Channel(l).m_LngStreams(Convert.ToInt16(Channel(l).m_CurrentAudio)).m_Pid.ToString("D5") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "ChTyp" Then
									CH_Line_String = CH_Line_String & Convert.ToInt16(Channel(l).m_Service_Type).ToString("D2") & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "Action" Then
									CH_Line_String = CH_Line_String & Channel(l).m_Action.ToString & Start_ExportSeparator
								ElseIf Start_ExportField(k) = "ChInTree" Then
									' VB string equality treats Nothing and an empty string alike,
									' so both give 0.
									If Channel(l).m_ChInTree = vbNullString Then
										CH_Line_String = CH_Line_String & "0" & Start_ExportSeparator
									Else
										CH_Line_String = CH_Line_String & "1" & Start_ExportSeparator
									End If
								End If
							Next
                            ' Setting l to the loop's end makes Next step past it, so the search
                            ' stops at the first match; later records with the same SID, TID and
                            ' NID are not reached, and the clearing at the top of the loop does
                            ' not run again.
                            l = Header.m_ItemCount
						End If
					Next
					' An empty line means no record matched; the entry's own tree key is then
					' written instead, joined by underscores without separators, so position 192
					' with LNB 1 starts 0192_01_.
					If Len(CH_Line_String) = 0 Then
						CH_Line_String = "Not found in channel list -> " & ChannelTree(i).m_ChannelsInTree(j).m_SatPosition.ToString("D4") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_LNB.ToString("D2") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_Freq.ToString("D8") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_SID.ToString("D5") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_TID.ToString("D5") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_NID.ToString("D5") & "_" & ChannelTree(i).m_ChannelsInTree(j).m_PCR.ToString("D5")
					End If
					' Lines end in a bare LF, not CR LF.
					CH_Line_String = CH_Line_String & vbLf
                    sw.Write(CH_Line_String)

				Next
			Next
		Else
			' Headertree.m_Itemcount = 0

		End If
        ' Ending the Using closes the writer, and with it the FileStream, also when a field throws.
        End Using

	End Function


#Region " Windows Form Designer generated code "

    Private Sub c_crypted_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles c_crypted.CheckedChanged
        ' Passes 0 as record number, so the form's encryption box, not a stored record, decides
        ' the encrypted state.
        do_check_ServiceStatus(True, False, False, 0)
    End Sub

    Private Sub t_VPID_TextLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_VPID.Leave
        ' Runs when the video PID box loses focus, so the indicators follow the PID once editing
        ' ends.
        do_check_ServiceStatus(True, False, False, 0)
    End Sub


	''' <summary>
	''' Three independent parts share the flags, which are only ever set to True, so a flag set by
	''' an earlier part stays set in a later part of the same call. database_No defaults to 0, which
	''' skips both record parts and the record scan in the list part.
	''' </summary>
	Public Function do_check_ServiceStatus(ByVal set_list As Boolean, ByVal set_database_ServiceStatus As Boolean, ByVal set_database_Service_Type As Boolean, Optional ByVal database_No As Integer = Nothing)

		Dim j As Int16

		Dim Is_Video As Boolean
		Dim Is_Radio As Boolean
		Dim Is_Crypted As Boolean


        ' Nothing at all is done unless this setting is above 0.
        If Start_CheckServiceStatus > 0 Then


            If set_list Then

                ' Str2Int takes the video PID's digits as Add and Modify store them, so empty or
                ' other text counts as 0. Prefixing "0" makes an empty audio PID box count as 0.
                If Str2Int(t_VPID.Text) > 0 Then Is_Video = True
                ' Convert.ToInt16 throws on non-digit text or on a value above 32767.
                If Convert.ToInt16("0" & (t_apid_show.Text)) > 0 Then Is_Radio = True


                ' With a record number, encryption comes from the record even in list mode: a
                ' stream of type 5 among the 40 language streams marks it and also writes
                ' m_Crypted = 1 back into the record.
                If database_No > 0 Then
                    For j = 0 To 39

						If Convert.ToInt32(Channel(database_No).m_LngStreams(j).m_StreamType) = 5 Then
							Is_Crypted = True
							Channel(database_No).m_Crypted = 1
                            Exit For
						End If

					Next

                    If Is_Crypted = False Then
                        ' Otherwise the stored m_Crypted decides, and any nonzero value converts
                        ' to True.
                        Is_Crypted = Channel(database_No).m_Crypted
                    End If

                Else
                    If c_crypted.Checked = True Then Is_Crypted = True
                End If


                ' Six flag combinations map to list indexes 0 to 5, and each branch shows exactly
                ' one of the seven indicator pictures. Video without audio matches no named
                ' branch: video PID 512 with audio 0 ends in index 6 and p_unknown, whether
                ' encrypted or not.
                If Is_Video = True And Is_Radio = True And Is_Crypted = False Then
                    t_ServiceStatus.SelectedIndex = 0  ' 0=TV FREI

                    p_v_green.Visible = True
                    p_v_red.Visible = False
                    p_r_green.Visible = False
                    p_r_red.Visible = False
                    p_d_green.Visible = False
                    p_d_red.Visible = False
                    p_unknown.Visible = False

                ElseIf Is_Video = True And Is_Radio = True And Is_Crypted = True Then
                    t_ServiceStatus.SelectedIndex = 1  ' 1=TV VERSCH.


                    p_v_green.Visible = False
                    p_v_red.Visible = True
                    p_r_green.Visible = False
                    p_r_red.Visible = False
                    p_d_green.Visible = False
                    p_d_red.Visible = False
                    p_unknown.Visible = False

                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = False Then
                    t_ServiceStatus.SelectedIndex = 2  ' 2=radio FREI

                    p_v_green.Visible = False
                    p_v_red.Visible = False
                    p_r_green.Visible = True
                    p_r_red.Visible = False
                    p_d_green.Visible = False
                    p_d_red.Visible = False
                    p_unknown.Visible = False

                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = True Then
                    t_ServiceStatus.SelectedIndex = 3  ' 3=radio versch.

                    p_v_green.Visible = False
                    p_v_red.Visible = False
                    p_r_green.Visible = False
                    p_r_red.Visible = True
                    p_d_green.Visible = False
                    p_d_red.Visible = False
                    p_unknown.Visible = False

                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = False Then
                    t_ServiceStatus.SelectedIndex = 4  ' 4=DATA FREI

                    p_v_green.Visible = False
                    p_v_red.Visible = False
                    p_r_green.Visible = False
                    p_r_red.Visible = False
                    p_d_green.Visible = True
                    p_d_red.Visible = False
                    p_unknown.Visible = False


                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = True Then
                    t_ServiceStatus.SelectedIndex = 5   ' 5 = Data versch.

                    p_v_green.Visible = False
                    p_v_red.Visible = False
                    p_r_green.Visible = False
                    p_r_red.Visible = False
                    p_d_green.Visible = False
                    p_d_red.Visible = True
                    p_unknown.Visible = False


                Else
                    t_ServiceStatus.SelectedIndex = 6  ' 6 = NONE von oben

                    p_v_green.Visible = False
                    p_v_red.Visible = False
                    p_r_green.Visible = False
                    p_r_red.Visible = False
                    p_d_green.Visible = False
                    p_d_red.Visible = False
                    p_unknown.Visible = True

                End If
            End If


            ' Makes the same decision from stored values: the record's video PID and the PID of
            ' its current audio stream.
            If set_database_ServiceStatus And database_No > 0 Then

                If Convert.ToInt32(Channel(database_No).m_VideoPid) > 0 Then Is_Video = True
                ' m_CurrentAudio must be a valid index into m_LngStreams.
                If Channel(database_No).m_LngStreams(Convert.ToInt16(Channel(database_No).m_CurrentAudio)).m_Pid > 0 Then Is_Radio = True

                For j = 0 To 39

                    If Convert.ToInt32(Channel(database_No).m_LngStreams(j).m_StreamType) = 5 Then
                        Is_Crypted = True
                        Channel(database_No).m_Crypted = 1
                        Exit For

                    End If

                Next

                If Is_Crypted = False Then
                    Is_Crypted = Channel(database_No).m_Crypted
                End If



                ' Video without audio falls through to UNKNOWN here as well.
                If Is_Video = True And Is_Radio = True And Is_Crypted = False Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.VIDEO_FREE
                ElseIf Is_Video = True And Is_Radio = True And Is_Crypted = True Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.VIDEO_CRYPTED
                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = False Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.RADIO_FREE
                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = True Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.RADIO_CRYPTED
                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = False Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.DATA_FREE
                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = True Then
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.DATA_CRYPTED
                Else
                    Channel(database_No).m_ServiceStatus = SERVICESTATUS.UNKNOWN

                End If
            End If


            ' Unlike the status part, this scan doesn't write m_Crypted back into the record.
            If set_database_Service_Type And database_No > 0 Then

                If Convert.ToInt32(Channel(database_No).m_VideoPid) > 0 Then Is_Video = True
                If Channel(database_No).m_LngStreams(Convert.ToInt16(Channel(database_No).m_CurrentAudio)).m_Pid > 0 Then Is_Radio = True

                For j = 0 To 39

                    If Convert.ToInt32(Channel(database_No).m_LngStreams(j).m_StreamType) = 5 Then
                        Is_Crypted = True
                        Exit For
                    End If

                Next

                If Is_Crypted = False Then
                    Is_Crypted = Channel(database_No).m_Crypted
                End If


                ' Encryption never changes the type, since each free and encrypted pair gives the
                ' same value; only video without audio gives RESERVED.
                If Is_Video = True And Is_Radio = True And Is_Crypted = False Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DIGITAL_TELEVISION_SERVICE
                ElseIf Is_Video = True And Is_Radio = True And Is_Crypted = True Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DIGITAL_TELEVISION_SERVICE
                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = False Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
                ElseIf Is_Video = False And Is_Radio = True And Is_Crypted = True Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = False Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DATA_BROADCAST_SERVICE
                ElseIf Is_Video = False And Is_Radio = False And Is_Crypted = True Then
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.DATA_BROADCAST_SERVICE
                Else
                    Channel(database_No).m_Service_Type = SERVICE_TYPE.RESERVED

                End If

            End If
        End If
		End Function

		''' <summary>
		''' Clears the text of controls whose name starts with name_prefix, case-sensitive. Only direct
		''' children of the collection are visited, not controls nested deeper.
		''' </summary>
		Public Function clear_allfields(ByVal name_prefix As String, ByVal form_object As System.Windows.Forms.Control.ControlCollection)

			Dim field_control As System.Windows.Forms.Control

			For Each field_control In form_object
				If field_control.Name.StartsWith(name_prefix) Then
					field_control.Text = ("")
				End If
			Next
        End Function

        ''' <summary>
        ''' Resets the edit controls to an empty state: boxes unticked, the audio option chosen,
        ''' lists with no selection, and text cleared in three group boxes.
        ''' </summary>
        Public Function do_set_fields2default()

            c_icu.Checked = False
            ' Unticking c_crypted raises CheckedChanged when it was ticked, which reruns the
            ' status check against the fields as they still are, before their text is cleared
            ' below.
            c_crypted.Checked = False
            c_IsAvcVideo.Checked = False
            c_IsDVB_S2.Checked = False
            c_IsAdultChannel.Checked = False
            c_IsAdultChannel.Checked = False
            o_audio.Checked = True
            ' -1 leaves the list with no selected item.
            t_Polar.SelectedIndex = -1
            t_FEC.SelectedIndex = -1
            t_Action.SelectedIndex = -1
            t_Service_Type.SelectedIndex = -1
            t_CurAPID.SelectedIndex = -1
            t_LngStreams.SelectedIndex = -1

            ' Only controls named with t_ that sit directly in each group box are cleared; setting
            ' their text does not raise the video PID box's Leave handler.
            clear_allfields("t_", GroupBox_ChannelProperties.Controls)
            clear_allfields("t_", GroupBox_LngStreams.Controls)
            clear_allfields("t_", GroupBox_ChannelInfo.Controls)

        End Function

#End Region


End Class
