' Handles edit actions of the channel list form and its start-up command-line mode. Clicking a
' label toggles its paired input, and other handlers reset the list, remove duplicate channels or
' renumber channels in list view order. It also reads start options from the default-value file
' and writes a delimited text export. The handlers share the Channel array, where slot 0 holds a
' template channel and slots 1 to Header.m_ItemCount hold the real channels, plus form flags such
' as ind. ReadDefaultParameter fills Start_ExportField and Start_ExportSeparator, and these must
' be set before CommandExportChannelList can write any columns.
Imports System.IO

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Shows the PID of the audio stream picked in the t_CurAPID list for the current channel. When
    ''' ind is 0, slot 0 is the template channel, so nothing is shown.
    ''' </summary>
    Private Sub t_CurAPID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles t_CurAPID.TextChanged
        If ind = 0 Then Exit Sub
        t_apid_show.Text = Channel(ind).m_LngStreams(Convert.ToInt16(t_CurAPID.SelectedIndex)).m_Pid.ToString
    End Sub

    ''' <summary>
    ''' Each click on the label flips the Enabled state of its paired input, so a field stays
    ''' read-only until the user clicks its label. The two handlers below follow the same pattern.
    ''' </summary>
    Private Sub l_Service_Type_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_Service_Type.Click
        If t_Service_Type.Enabled = False Then
            t_Service_Type.Enabled = True
        Else
            t_Service_Type.Enabled = False
        End If
    End Sub

    Private Sub l_ServiceStatus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_ServiceStatus.Click
        If t_ServiceStatus.Enabled = False Then
            t_ServiceStatus.Enabled = True
        Else
            t_ServiceStatus.Enabled = False
        End If
    End Sub

    Private Sub l_CurAPID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_CurAPID.Click
        If t_CurAPID.Enabled = False Then
            t_CurAPID.Enabled = True
        Else
            t_CurAPID.Enabled = False
        End If
    End Sub

    Private Sub bt_channellist_new_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_channellist_new.Click
        Dim Ret As Object
        Ret = MsgBox("                 Do you really want to loose your changes ?" & Chr(10) & "I will reset all channels in list and set all neccesary values to default !" & Chr(10) & Chr(10) & "                   Do you really want to clear channel list ?", MsgBoxStyle.YesNo, "ProgEdit - New Channel List")
        ' MsgBox returns a boxed MsgBoxResult, and Convert.ToString gives its enum name, so only
        ' the Yes button reaches the reset.
        If Convert.ToString(Ret) = "Yes" Then
            stat_busy()
            Header.m_ID = 585088059
            Header.m_Version = empty_m_Version
            Header.m_HeaderSize = empty_HeaderSize
            ' An empty list has zero length and zero items, and the label below shows "/ 0" as the
            ' file position total.
            Header.m_FileLength = 0
            Header.m_ItemCount = 0
            ' ReDim without Preserve drops every existing channel and leaves only index 0, the
            ' template slot, because m_ItemCount is now 0.
            ReDim Channel(Convert.ToInt32(Header.m_ItemCount))
            Channel(0).m_StructSize = empty_m_StructSize
            Channel(0).m_LngStreamCount = 0
            ' The template gets 41 language stream slots (indices 0 to 40) but a stream count of
            ' 0.
            ReDim Channel(0).m_LngStreams(40)
            lbl_Items.Text = 0
            l_fileposition.Text = "/ " & Header.m_FileLength
            l_ID.Text = "ID:" & Header.m_ID.ToString
            l_structure.Text = Channel(0).m_StructSize.ToString
            l_Version.Text = Header.m_Version.ToString
            l_headersize.Text = Header.m_HeaderSize.ToString
            l_ID.Refresh()
            l_structure.Refresh()
            l_Version.Refresh()
            l_headersize.Refresh()
            ' The duplicate check runs here with False, while the delete-duplicates button passes
            ' True, and the display is rebuilt after it.
            Call Check_channellist4Double(False)
            Call Display(False)
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            bt_Add.Enabled = True
            p_v_green.Visible = False
            p_v_red.Visible = False
            p_r_green.Visible = False
            p_r_red.Visible = False
            p_d_green.Visible = False
            p_d_red.Visible = False
            p_unknown.Visible = False
            ' The input fields are reset after the header labels, and the list is then marked as
            ' ready for tree loading.
            Call do_set_fields2default()
            channellisttree_OK4loading = True
            stat_done()
        End If
    End Sub

    ''' <summary>
    ''' Runs the duplicate check with True, then redraws the list and marks it ready for tree
    ''' loading, as the reset handler does.
    ''' </summary>
    Private Sub bt_Delete_doublechannelerrors_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_Delete_doublechannelerrors.Click
        stat_busy()
        Call Check_channellist4Double(True)
        Call Display(False)
        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()
        bt_Add.Enabled = True
        channellisttree_OK4loading = True
        stat_done()
    End Sub

    ''' <summary>
    ''' Rebuilds the Channel array in list view order, so row m of the list becomes channel m. With
    ''' three rows showing channels 3, 1 and 2, the loop sets Channel_Temp(1)=Channel(3),
    ''' Channel_Temp(2)=Channel(1) and Channel_Temp(3)=Channel(2). The Int16 conversions cap the
    ''' item count: a count above 32767 raises an overflow exception before anything is copied.
    ''' </summary>
    Private Sub bt_auto_no_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_auto_no.Click
        Dim Channel_Temp(Convert.ToInt16(Header.m_ItemCount)) As TChannelInfoStruct
        Dim m As Integer

        ' With MultiSelect off, selecting a row replaces the earlier selection, so
        ' SelectedItems(0) is always the row just selected.
        listview_channel.MultiSelect = False
        DontFillOut_Fields = True
        For m = 1 To Convert.ToInt16(Header.m_ItemCount)
            listview_channel.Items.Item(m - 1).Selected = True
            ' The text of the selected row is taken as the channel's current array index, and that
            ' index is stored in the shared ind field.
            ind = Convert.ToInt32(listview_channel.SelectedItems(0).Text)
            ' Copies one element, the channel at its old index, into position m of the new order.
            Array.Copy(Channel, ind, Channel_Temp, m, 1)
            nothing_has_been_changed = False
        Next
        listview_channel.MultiSelect = True
        DontFillOut_Fields = False
        ' Slot 0, the template channel, keeps its place.
        Channel_Temp(0) = Channel(0)
        ' The array is resized to the same bound and refilled with all ItemCount + 1 entries,
        ' template included.
        ReDim Channel(Convert.ToInt16(Header.m_ItemCount))
        Array.Copy(Channel_Temp, Channel, Convert.ToInt16(Header.m_ItemCount) + 1)
        Call Display(True)
    End Sub

#Region "Start Command Line"
    ''' <summary>
    ''' Reads key=value lines from DefaultValueFileName into the Start_* settings. A missing file is
    ''' skipped silently. An unreadable file shows a message and sets the bad status. Keys are
    ''' matched without regard to case, lines with unknown keys are ignored, and numeric options go
    ''' through CShort, so a value that is not numeric throws here.
    ''' </summary>
    Public Function ReadDefaultParameter()
        Dim zeile As String
        Dim i As Integer
        Dim ini_file As FileStream

        ' Dir returns an empty string when the file does not exist, so a missing file leaves every
        ' setting at its current value.
        If Dir(DefaultValueFileName) = "" Then
            Exit Function
        Else
            Try
                ini_file = New FileStream(DefaultValueFileName, FileMode.Open, FileAccess.Read)
            Catch ex As Exception
                GroupBox_ChannelProperties.Show()
                listview_channel.Show()
                listview_channel.Focus()
                MsgBox("File reading error !" & Chr(10) & "Can it be that the INI-file is corrupted ?")
                stat_bad()
                Exit Function
            End Try
            ' Encoding.Default decodes the file with the system's ANSI code page.
            Using objReader As New StreamReader(ini_file, System.Text.Encoding.Default)
            Do While (objReader.Peek <> -1)
                zeile = objReader.ReadLine()
                ' Lines starting with "#" are skipped as comments until the first export field has
                ' been read. After that, any "#" line ends the reading, so export fields must come
                ' last in the file.
                If Mid(zeile, 1, 1) = "#" Then
                    If ExportFieldActive = False Then
                        Continue Do
                    Else
                        Exit Do
                    End If
                End If
                ' Double quotes are removed from the whole line, so quoted and unquoted values
                ' read the same.
                zeile = Replace(zeile, Chr(34), "")
                ' Each test compares a prefix exactly as long as the key plus "=", and the value
                ' is everything after the first "=". For example, "Start_CommandLineModus=1"
                ' matches the 23-character prefix and yields CShort("1") = 1.
                If Mid(LCase(zeile), 1, 23) = "start_commandlinemodus=" Then
                    Start_CommandLineModus = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                ' Because each prefix ends with "=", this key cannot match
                ' "start_channellistfiletree=", whose 22nd character is "t". The order of the
                ' tests therefore does not matter for keys that share a beginning.
                If Mid(LCase(zeile), 1, 22) = "start_channellistfile=" Then
                    Start_ChannelListFile = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 26) = "start_channellistfiletree=" Then
                    Start_ChannelListFileTree = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 31) = "start_channellistoverwritefile=" Then
                    Start_ChannelListOverwriteFile = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 26) = "start_checkdoublechannels=" Then
                    Start_CheckDoubleChannels = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 25) = "start_checkservicestatus=" Then
                    Start_CheckServiceStatus = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 20) = "start_commandexport=" Then
                    Start_CommandExport = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 31) = "start_commandexportchannellist=" Then
                    zeile = Replace(zeile, Chr(34), "")
                    Start_CommandExportChannelList = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 35) = "start_commandexportchannellisttree=" Then
                    zeile = Replace(zeile, Chr(34), "")
                    Start_CommandExportChannelListTree = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 27) = "start_exitaftercommandline=" Then
                    Start_ExitAfterCommandLine = CShort(Mid(zeile, InStr(1, zeile, "=") + 1))
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 29) = "start_exportfile_channellist=" Then
                    Start_ExportFile_ChannelList = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 33) = "start_exportfile_channellisttree=" Then
                    Start_ExportFile_ChannelListTree = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                If Mid(LCase(zeile), 1, 22) = "start_exportseparator=" Then
                    Start_ExportSeparator = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
                ' Each export field line is stored at the next position of Start_ExportField,
                ' starting at 1 because i starts at 0, so slot 0 stays unused. The order of these
                ' lines sets the column order of the export.
                If Mid(LCase(zeile), 1, 18) = "start_exportfield=" Then
                    ExportFieldActive = True
                    i = i + 1
                    zeile = Replace(zeile, Chr(34), "")
                    Start_ExportField(i) = Mid(zeile, InStr(1, zeile, "=") + 1)
                    Continue Do
                End If
            Loop
            End Using
        End If
    End Function
#End Region


#Region "Export ChannelList"
    ''' <summary>
    ''' Writes one text line per channel, from 1 to Header.m_ItemCount, leaving out the template in
    ''' slot 0. Columns follow the order of Start_ExportField, and each value is followed by
    ''' Start_ExportSeparator, including the last one on a line. An empty list gives an empty file.
    ''' </summary>
    Public Function CommandExportChannelList(ByVal ExportFile As String)
        Dim Zeile2Write As String
        Dim iCurRow As Integer
        Dim new_file As FileStream
        ' FileMode.Create replaces any existing file at ExportFile.
        new_file = New FileStream(ExportFile, FileMode.Create)
        Using objWriter As New StreamWriter(new_file)
        For iCurRow = 1 To Convert.ToInt32(Header.m_ItemCount)
            Zeile2Write = ""
            Dim i As Int32
            ' At most 100 columns are read. In Visual Basic, comparing a string with Nothing is
            ' also true for an empty string, so the first unset or empty entry ends the columns.
            For i = 1 To 100
                If Start_ExportField(i) = Nothing Then Exit For
                ' A field named "#" writes the row number, which matches the channel's position in
                ' the array.
                If Start_ExportField(i) = "#" Then
                    Zeile2Write = Zeile2Write & iCurRow & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Typ" Then
                    ' The D2 format pads to at least two digits without cutting longer values, so
                    ' 3 becomes "03" and 123 stays "123". The other "Dn" formats below work the
                    ' same way.
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ServiceStatus).ToString("D2") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Ch #" Then
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_ChannelNumber.ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Caption" Then
                    ' Text fields can hold NUL characters, which are removed before writing.
                    Zeile2Write = Zeile2Write & Replace(Channel(iCurRow).m_Caption, Chr(0), "") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Service" Then
                    Zeile2Write = Zeile2Write & Replace(Channel(iCurRow).m_ServiceLabel, Chr(0), "") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Provider" Then
                    Zeile2Write = Zeile2Write & Replace(Channel(iCurRow).m_ProviderLabel, Chr(0), "") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Network" Then
                    Zeile2Write = Zeile2Write & Replace(Channel(iCurRow).m_NetworkName, Chr(0), "") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "SatPos" Then
                    ' The satellite position is padded with leading zeros to five characters, so
                    ' 192 becomes "00192".
                    Zeile2Write = Zeile2Write & New String("0", 5 - Len(Convert.ToString(Channel(iCurRow).m_ID.m_SatPosition))) & Convert.ToString(Channel(iCurRow).m_ID.m_SatPosition) & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "LNB" Then
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_ID.m_LNB.ToString("D2") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Freq" Then
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_ID.m_Freq.ToString("D2") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Polar" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_Polar).ToString("D1") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Sym.Rate" Then
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_SybleRate.ToString("D8") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "FEC" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_FEC).ToString("D3") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "SID" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ID.m_SID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "TID" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ID.m_TID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "NID" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ID.m_NID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "QAM" Then
                    ' The QAM value is padded with leading zeros to ten characters in the same
                    ' way.
                    Zeile2Write = Zeile2Write & New String("0", 10 - Len(Convert.ToString(Channel(iCurRow).m_Qam))) & Convert.ToString(Channel(iCurRow).m_Qam) & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Udat" Then
                    ' Convert.ToInt16 turns a Boolean into 1 or 0, which is the form used for
                    ' every flag column.
                    Zeile2Write = Zeile2Write & Convert.ToInt16(Channel(iCurRow).m_IsCanUpdate).ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Cryp" Then
                    Zeile2Write = Zeile2Write & Convert.ToInt16(Channel(iCurRow).m_Crypted).ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "AVC" Then
                    Zeile2Write = Zeile2Write & Convert.ToInt16(Channel(iCurRow).m_bIsAvcVideo).ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "DVB-S2" Then
                    Zeile2Write = Zeile2Write & Convert.ToInt16(Channel(iCurRow).m_bIsDVB_S2).ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Adult" Then
                    Zeile2Write = Zeile2Write & Convert.ToInt16(Channel(iCurRow).m_bAdultChannel).ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "PMT" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_PMT_PID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "VID" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_VideoPid).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "PCR" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ID.m_PCR).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "AC3" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_AC3_PID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "TXT" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_TeletextPid).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "ECM" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_ECM_PID).ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "SUBID" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_DeviceID_m_SubID).ToString("D4") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "TYPE" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_DeviceID_m_Type).ToString("D1") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "DLLID" Then
                    ' The DllID text is turned into bytes with UnicodeLib and read back with
                    ' UTF8Lib, and NUL characters are then removed.
                    Zeile2Write = Zeile2Write & Replace(UTF8Lib.GetString(UnicodeLib.GetBytes(Channel(iCurRow).m_DeviceID_m_DllID.ToString)), Chr(0), "") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "CurAPID" Then
                    ' Writes the PID of the language stream that m_CurrentAudio selects for this
                    ' channel.
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_LngStreams(Convert.ToInt16(Channel(iCurRow).m_CurrentAudio)).m_Pid.ToString("D5") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "ChTyp" Then
                    Zeile2Write = Zeile2Write & CInt(Channel(iCurRow).m_Service_Type).ToString("D2") & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "Action" Then
                    Zeile2Write = Zeile2Write & Channel(iCurRow).m_Action.ToString & Start_ExportSeparator
                    Continue For
                End If
                If Start_ExportField(i) = "ChInTree" Then
                    ' Compared with Nothing, m_ChInTree counts as unset when it holds its type's
                    ' default value, which writes "0". Any other value writes "1".
                    If Channel(iCurRow).m_ChInTree = Nothing Then
                        Zeile2Write = Zeile2Write & "0" & Start_ExportSeparator
                    Else
                        Zeile2Write = Zeile2Write & "1" & Start_ExportSeparator
                    End If
                    Continue For
                End If
            Next
            ' Lines end with a single line feed and no carriage return.
            Zeile2Write = Zeile2Write & Chr(10)
            objWriter.Write(Zeile2Write)
        Next
        End Using
    End Function
#End Region


End Class
