' Imports a channel list chosen in a file dialog and appends its entries to the shared Channel
' array, after the Header.m_ItemCount entries already there. The last four characters of the path
' pick a parser: a binary format with a header and variable-size records, a binary format of
' 64-byte records that start with a four-character marker, a text format read by fixed columns, or
' an XML-like format read line by line with string searches. A .chl file is recognized but only
' reports that it cannot be loaded. Each parser fills Channel slots from c_counter upward, and
' afterwards the array is trimmed to the item count, every record's m_StructSize is reset to
' empty_m_StructSize, and the header labels, duplicate check and list display are refreshed. The
' list view and property group are hidden while parsing, and every exit after that point shows
' them again.
Imports System.IO

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    Private Sub bt_Import_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_Import.Click

        ' Scratch buffers. bytes_t and bytes_t2 hold the high and low byte of a big-endian 16-bit
        ' field in the .dvb branch. BytesDummy is the four-byte buffer behind the BitConverter
        ' calls; it is reallocated before many reads, which keeps the bytes a short read does not
        ' write at zero for the wider conversions.
        Dim bytes_t2(1), bytes_t(1), BytesDummy(3) As Byte
        Dim c_caption As String
        Dim c_counter, c_counter_begin, c_counter_end As Integer
        ' Text buffer of 128 bytes. Fixed-width string fields are read into its start and the
        ' whole buffer is decoded, so where the buffer was freshly allocated, a shorter field
        ' comes out followed by zero bytes.
        Dim bytes(127) As Byte
        Dim l As Integer
        Dim InputName As String
        Dim status As String
        Dim iID As Integer
        Dim i2 As Integer
        Dim fp As FileStream
        Dim dialogReturnValue As Object
        Dim c_ServiceLabel As String
        ' Attribute values from the most recent <sat> and <transponder> lines in the XML branch.
        ' They persist across lines and are copied into every following channel until the next
        ' such tag overwrites them.
        Dim diseqc, inversion As Short
        Dim ts_id, onid, TempInt, Freq, Symbol_Rate As Integer
        Dim fecinner, service_type_code, sat_id As Short
        Dim Polarization As Integer
        Dim sat_name As String
        ' Nesting flags for the XML branch. A channel line is only parsed while all three are
        ' True, that is, inside a zapit element, a sat element and a transponder element.
        Dim in_header, in_sat, in_transponder As Boolean

        Dim sdx_name As String

        ' Call select file 
        dialogReturnValue = ImportFileDialog.ShowDialog()
        ' The dialog result is compared through its string form, which is "OK" only for the OK
        ' button. Cancelling, or an empty file name, leaves before any control is hidden or any
        ' data changes.
        If (Convert.ToString(dialogReturnValue) <> "OK") Or Len(ImportFileDialog.FileName) = 0 Then
            Exit Sub
        End If

        InputName = ImportFileDialog.FileName
        stat_busy()

        ' Hidden for the duration of the import. Every later Exit Sub path, including the error
        ' handlers, shows both again and returns focus to the list.
        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()


        '============ Find out filetype ============
        Try
            ' Mid(InputName, Len - 3, 4) gives the last four characters, which are lowercased, so
            ' "Channels.SDX" yields ".sdx" and selects the text parser. A path shorter than four
            ' characters makes Mid raise an exception, which the Catch below reports like an open
            ' failure.
            If InStr(LCase(Mid(InputName, Len(InputName) - 3, 4)), ".dat") Then
                status = "dat"
            ElseIf InStr(LCase(Mid(InputName, Len(InputName) - 3, 4)), ".dvb") Then
                status = "dvb"
            ElseIf InStr(LCase(Mid(InputName, Len(InputName) - 3, 4)), ".sdx") Then
                status = "sdx"
            ElseIf InStr(LCase(Mid(InputName, Len(InputName) - 3, 4)), ".xml") Then
                status = "xml"
            ElseIf InStr(LCase(Mid(InputName, Len(InputName) - 3, 4)), ".chl") Then
                status = "chl"
            Else
                ' An unrecognized extension restores the controls and leaves without opening any
                ' file.
                GroupBox_ChannelProperties.Show()
                listview_channel.Show()
                listview_channel.Focus()
                MsgBox("File >" + InputName + "< not supported !")
                stat_bad()
                Exit Sub
            End If
            ' Opened read-only. The stream stays open through the parser branch and is closed on
            ' every path that leaves after this point.
            fp = New FileStream(InputName, FileMode.Open, FileAccess.Read)
        Catch ex As Exception
            ' Reached when type detection or the FileStream constructor throws, for example on a
            ' missing or locked file. At this point neither Channel nor Header has been touched.
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            MsgBox("File reading error !" + vbLf + "Can it be that the file is corrupted ?")
            stat_bad()
            Exit Sub
        End Try


        ' The flag is cleared before parsing, so the list counts as modified even if the import
        ' fails later.
        nothing_has_been_changed = False
        ' The header labels are blanked and repainted at once so that stale values are not shown
        ' while the import runs. They are filled again after parsing.
        l_ID.Text = ""
        l_structure.Text = ""
        l_Version.Text = ""
        l_headersize.Text = ""
        l_ID.Refresh()
        l_structure.Refresh()
        l_Version.Refresh()
        l_headersize.Refresh()

        ' Only the .dat branch reads a header. For the other formats these lines make sure the ID,
        ' version and header size are usable even when the list was empty. An existing version or
        ' size of at least 1 is kept.
        If Header.m_ID <> &H22DFBC3B Then Header.m_ID = Convert.ToUInt32(&H22DFBC3B)
        If Convert.ToInt32(Header.m_Version) < 1 Then Header.m_Version = Convert.ToUInt32(empty_m_Version)
        If Convert.ToInt32(Header.m_HeaderSize) < 1 Then Header.m_HeaderSize = Convert.ToUInt32(empty_HeaderSize)
        ' New records are appended. c_counter starts at the current item count and each branch
        ' fills the slots after it; slot 0 is never filled by any branch.
        c_counter = Convert.ToInt32(Header.m_ItemCount)


        '-----------------------------------------------------------------------------------------------
        Try
        ' Any exception thrown inside a branch is caught at the end of this block and reported as
        ' a generic read error. This includes a failed numeric conversion, an index past an array
        ' bound and a malformed line.
        Select Case status
            Case "dat"
                '-----------------------------------------------------------------------------------------------
                fp.Read(BytesDummy, 0, 4)
                ' The first four bytes must equal the expected ID constant. Otherwise nothing is
                ' appended and the file is closed.
                Header.m_ID = BitConverter.ToUInt32(BytesDummy, 0)
                If Header.m_ID <> &H22DFBC3B Then
                    MsgBox("File has an error - Wrong or unknown header-ID in file!", 16)
                    fp.Close()
                    GroupBox_ChannelProperties.Show()
                    listview_channel.Show()
                    listview_channel.Focus()
                    stat_bad()
                    Exit Sub
                End If
                ' The three words after the ID are read past. Version and header size are not
                ' taken from the file, so the values set above stay in effect. The file's header
                ' size only tells where its records start.
                fp.Read(BytesDummy, 0, 4)
                fp.Read(BytesDummy, 0, 4)
                Dim HeaderSizeInFile As Integer = BitConverter.ToInt32(BytesDummy, 0)
                fp.Read(BytesDummy, 0, 4)
                fp.Read(BytesDummy, 0, 4)
                ' The fifth 32-bit word is the number of records stored in this file.
                TempInt = BitConverter.ToInt32(BytesDummy, 0)
                ' After the five words the stream is at byte 20. A larger header size jumps ahead,
                ' so 32 moves reading to byte 32, while a value of 20 or less leaves the position
                ' unchanged.
                If fp.Position < HeaderSizeInFile Then fp.Position = HeaderSizeInFile
                ' every record occupies at least 863 bytes of the file
                If TempInt < 0 OrElse CLng(TempInt) * 863 > fp.Length - fp.Position Then
                    MsgBox("File has an error - Wrong item count in file!", 16)
                    fp.Close()
                    GroupBox_ChannelProperties.Show()
                    listview_channel.Show()
                    listview_channel.Focus()
                    stat_bad()
                    Exit Sub
                End If
                ' Example: with 10 records already loaded and 5 in the file, m_ItemCount becomes
                ' 15 and the loop below fills slots 11 to 15.
                Header.m_ItemCount = Convert.ToUInt32(Convert.ToInt32(Header.m_ItemCount) + TempInt)
                c_counter_begin = c_counter + 1
                c_counter_end = Convert.ToInt32(Header.m_ItemCount)
                ' Preserve keeps the records already loaded. Index 0 exists but stays unused.
                ReDim Preserve Channel(0 To Convert.ToInt32(Header.m_ItemCount))
                '=========READ ITEMS=======================================================================
                For c_counter = c_counter_begin To c_counter_end
                    ' l counts the bytes consumed from this record and is compared with
                    ' m_StructSize to decide which optional fields follow. The fixed fields come
                    ' to 861 bytes, and either branch of the size test below adds 2, giving the
                    ' 863-byte minimum used in the item-count check above.
                    l = 0
                    ' The buffer is zeroed before the 2-byte reads, which only overwrite its first
                    ' two bytes. The ToUInt32 calls for TID, SID and NID therefore yield plain
                    ' 16-bit values.
                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_StructSize = BitConverter.ToInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_TID = BitConverter.ToUInt32(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_SID = BitConverter.ToUInt32(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_SatPosition = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_LNB = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_NID = BitConverter.ToUInt32(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_PCR = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_ID.m_Freq = BitConverter.ToInt32(BytesDummy, 0)

                    ' The caption takes 128 bytes. The buffer is then replaced, so the 64-byte
                    ' service, provider and network labels decode with zeros in its unused upper
                    ' half.
                    fp.Read(bytes, 0, 128)
                    l = l + 128
                    Channel(c_counter).m_Caption = (UnicodeLib.GetString(bytes))
                    bytes = New Byte(127) {}
                    fp.Read(bytes, 0, 64)
                    l = l + 64
                    Channel(c_counter).m_ServiceLabel = (UnicodeLib.GetString(bytes))
                    fp.Read(bytes, 0, 64)
                    l = l + 64
                    Channel(c_counter).m_ProviderLabel = (UnicodeLib.GetString(bytes))
                    fp.Read(bytes, 0, 64)
                    l = l + 64
                    Channel(c_counter).m_NetworkName = (UnicodeLib.GetString(bytes))
                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_VideoPid = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_TeletextPid = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ID.m_PCR = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_PMT_PID = BitConverter.ToUInt16(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 2)
                    l = l + 2
                    Channel(c_counter).m_ECM_PID = BitConverter.ToUInt16(BytesDummy, 0)


                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_Crypted = BytesDummy(0)
                    ' The array has 41 stream slots (0 to 40), but the file stores only 40, so the
                    ' last slot keeps its default values.
                    ReDim Channel(c_counter).m_LngStreams(0 To 40)
                    ' Each of the 40 stream entries is 12 bytes: type, subtype, 4 language bytes
                    ' and three 16-bit values, 480 bytes in all.
                    For stream_index As Integer = 0 To 39
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_LngStreams(stream_index).m_StreamType = Convert.ToChar(BytesDummy(0))
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_LngStreams(stream_index).m_SubType = BytesDummy(0)
                        fp.Read(bytes, 0, 4)
                        l = l + 4
                        Channel(c_counter).m_LngStreams(stream_index).m_Language = (UnicodeLib.GetString(bytes, 0, 4))
                        ReDim BytesDummy(3)
                        fp.Read(BytesDummy, 0, 2)
                        l = l + 2
                        Channel(c_counter).m_LngStreams(stream_index).m_compostion_page_id_PageNumber = BitConverter.ToInt16(BytesDummy, 0)
                        fp.Read(BytesDummy, 0, 2)
                        l = l + 2
                        Channel(c_counter).m_LngStreams(stream_index).m_ancillary_page_id_MagazineNumber = BitConverter.ToInt16(BytesDummy, 0)
                        fp.Read(BytesDummy, 0, 2)
                        l = l + 2
                        Channel(c_counter).m_LngStreams(stream_index).m_Pid = BitConverter.ToInt16(BytesDummy, 0)

                        ' A stream whose decoded language has "3" as its second character supplies
                        ' m_AC3_PID from its PID bytes. When several streams match, the last one
                        ' wins.
                        If Mid(Channel(c_counter).m_LngStreams(stream_index).m_Language, 2, 1) = "3" Then
                            Channel(c_counter).m_AC3_PID = BitConverter.ToUInt16(BytesDummy, 0)
                        End If
                    Next
                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_LngStreamCount = BytesDummy(0)

                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1

                    Channel(c_counter).m_CurrentAudio = BytesDummy(0)
                    ' Only 40 stream entries exist, so an audio index above 39 is replaced by 0.
                    If Channel(c_counter).m_CurrentAudio > 39 Then Channel(c_counter).m_CurrentAudio = 0

                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_CurrentSubtitle = Convert.ToChar(BytesDummy(0))
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_ChannelMask = BytesDummy(0)
                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_SybleRate = BitConverter.ToInt32(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_Qam = BitConverter.ToUInt32(BytesDummy, 0)

                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_Polar = BitConverter.ToInt32(BytesDummy, 0)
                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_Quality = BytesDummy(0)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_Level = BytesDummy(0)

                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_ChannelNumber = BitConverter.ToInt32(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    ' ToBoolean looks only at the first of the four bytes read.
                    Channel(c_counter).m_IsCanUpdate = BitConverter.ToBoolean(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 4)
                    l = l + 4
                    Channel(c_counter).m_Ratio = BitConverter.ToUInt32(BytesDummy, 0)
                    ReDim BytesDummy(3)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_bAdultChannel = BitConverter.ToBoolean(BytesDummy, 0)
                    fp.Read(BytesDummy, 0, 1)
                    l = l + 1
                    Channel(c_counter).m_bIsAvcVideo = BitConverter.ToBoolean(BytesDummy, 0)

                    ' Records of at least 884 bytes put two flag bytes here and move the DVB-S2
                    ' flag and FEC after the device fields. Smaller records store DVB-S2 and FEC
                    ' here. Both paths consume 2 bytes, so l is 863 afterwards.
                    If Channel(c_counter).m_StructSize >= 884 Then
                        fp.Read(BytesDummy, 0, 2)
                        l = l + 2
                        Channel(c_counter).m_UnusedFlags1 = BitConverter.ToUInt16(BytesDummy, 0)
                    Else
                        ReDim BytesDummy(3)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_bIsDVB_S2 = BitConverter.ToBoolean(BytesDummy, 0)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_FEC = BytesDummy(0)
                    End If
                    ' Each optional field is read only when m_StructSize still covers it. Example:
                    ' an 868-byte record reads the 4-byte sub ID (l becomes 867) and the type byte
                    ' (l becomes 868), but not the 8-byte m_DeviceID_m_DllID, since 868 is less
                    ' than 876.
                    If Channel(c_counter).m_StructSize >= l + 4 Then
                        fp.Read(BytesDummy, 0, 4)
                        l = l + 4
                        Channel(c_counter).m_DeviceID_m_SubID = BitConverter.ToUInt32(BytesDummy, 0)
                    End If

                    If Channel(c_counter).m_StructSize >= l + 1 Then
                        ReDim BytesDummy(3)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        ' One byte is read into a freshly zeroed buffer, so the 16-bit conversion
                        ' yields just that byte's value.
                        Channel(c_counter).m_DeviceID_m_Type = BitConverter.ToUInt16(BytesDummy, 0)
                    End If

                    If Channel(c_counter).m_StructSize >= l + 8 Then
                        bytes = New Byte(127) {}
                        fp.Read(bytes, 0, 8)
                        l = l + 8
                        Channel(c_counter).m_DeviceID_m_DllID = (UnicodeLib.GetString(bytes))
                    End If

                    If Channel(c_counter).m_StructSize >= 884 Then
                        ReDim BytesDummy(3)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_bIsDVB_S2 = BitConverter.ToBoolean(BytesDummy, 0)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_FEC = BytesDummy(0)

                        ReDim BytesDummy(3)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_MulticastGroup1 = BytesDummy(0)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_MulticastGroup2 = BytesDummy(0)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_MulticastGroup3 = BytesDummy(0)
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        Channel(c_counter).m_MulticastGroup4 = BytesDummy(0)

                        fp.Read(BytesDummy, 0, 2)
                        l = l + 2

                        Channel(c_counter).m_Port = BitConverter.ToUInt16(BytesDummy, 0)
                    End If

                    ' Whatever m_StructSize still covers is kept raw in m_Prog. Reading exactly
                    ' m_StructSize - l bytes leaves the stream at the start of the next record.
                    ' With every optional field present l reaches 884, so a record of exactly that
                    ' size has nothing left over.
                    If Channel(c_counter).m_StructSize > l Then
                        ' The array gets m_StructSize - l + 1 elements, and m_StructSize - l bytes
                        ' are read into it. For example, a 900-byte record with l at 884 reads 16
                        ' bytes into a 17-element array.
                        ReDim Channel(c_counter).m_Prog(0 To Channel(c_counter).m_StructSize - l)
                        fp.Read(Channel(c_counter).m_Prog, 0, Channel(c_counter).m_StructSize - l)
                    End If
                    ' Every 500th slot updates the item and position labels, so the form shows
                    ' progress during long imports.
                    If c_counter Mod 500 = 0 Then
                        lbl_Items.Text = c_counter
                        ' This running total in m_FileLength does not last: after parsing it is
                        ' replaced by the header size plus the item count times the record size.
                        Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_FileLength) + Convert.ToInt32(fp.Position))
                        l_fileposition.Text = "/ " & fp.Position
                        l_fileposition.Refresh()
                        lbl_Items.Refresh()
                    End If
                Next
                ' The For loop exits with c_counter one past c_counter_end. This steps it back to
                ' the last filled slot.
                c_counter = c_counter - 1

                '-----------------------------------------------------------------------------------------------
            Case "dvb"
                '-----------------------------------------------------------------------------------------------
                ' @      [0]:       "DVSO"  
                ' @      [4-5]:     service_id 
                ' @      [6-7]:     pmt_pid
                ' @      [8-9]:     frequence
                ' @      [10-11]:   symbolrate
                ' @      [12]:      code_rate
                ' @      [13]:      DVBS or DVBC (zero for DVBS = default)
                ' @      [14]:      polarisation (wobei links rechts = 0 und rechts links = 1)
                ' @      [15-16]:   lnbid (starting with 0 = default)
                ' @      [17-18]:   videopid
                ' @      [19-20]:   audiopid
                ' @      [21-22]:   pcrpid
                ' @      [23-24]:   ca_sys_scrambled (0 = nicht scrambeled, 255 = scrambeled)
                ' @      [25-26]:   ca_sys_type      (kann 4-5 sein, aber neutrino holt sich das aus neutrino.conf, also 0-0)
                ' @      [27-28]:   ca_sys_prog_id   (ausser wenn code_rate = AUTO, dann immer 255-255 reinschreiben)
                ' @      [29-30]:   ecmpid
                ' @      [31-32]:   ca_sys_sys_id    (hier einfach 0-0 reinschreiben & sparen, gibts nicht)
                ' @      [33-35]:   nid
                ' @      [36-48]:   tid
                ' @      [49-60]:   eventid          (solange ueber die fw& sdt nicht rauskommt)
                ' @      [61-62]:   CA_System_id     (hier 0-0 reinschreiben und sparen, gibts nicht)
                ' @      [63]:      Null-Terminator
                ' g_FirstChannelId    =  (g_TsId << 16)|(g_ServiceId & 0xFFFF); Liest Zapit!

                c_counter = c_counter + 1
                ' The array is grown to a fixed 100,001 slots because the record count is not
                ' known in advance; it is trimmed to the real count after parsing. More records
                ' than that raise an index error, which ends up in the outer Catch.
                ReDim Preserve Channel(0 To 100000)
                ReDim Channel(c_counter).m_LngStreams(0 To 40)

                bytes_t2 = New Byte(1) {}
                bytes_t = New Byte(1) {}
                BytesDummy = New Byte(3) {}
                bytes = New Byte(127) {}
                ' CanSeek stays True for a file stream. The loop therefore ends at the Exit While
                ' below, at the first four-byte block that does not decode to the record marker.
                While fp.CanSeek = True
                    l = 0
                    l = l + 4
                    fp.Read(BytesDummy, 0, 4)
                    c_caption = UnicodeLib.GetString(BytesDummy)

                    ' The four bytes are decoded with UnicodeLib, encoded back to bytes, and
                    ' decoded with UTF8Lib before being compared with the marker text.
                    If UTF8Lib.GetString(UnicodeLib.GetBytes(c_caption)) = "DVSO" Then

                        ' A slot is only left behind once it holds a service ID above zero. The
                        ' first record goes into the fresh slot after the existing items, and a
                        ' record whose SID is zero is overwritten by the next record.
                        If Convert.ToInt32(Channel(c_counter).m_ID.m_SID) > 0 Then
                            c_counter = c_counter + 1
                            ReDim Channel(c_counter).m_LngStreams(0 To 40)
                        End If

                        l = l + 2 'Header weg...
                        'throw away Header...DVSO
                        bytes_t2 = New Byte(1) {}
                        bytes_t = New Byte(1) {}
                        BytesDummy = New Byte(3) {}
                        ' Fields are big-endian. The first byte read is the high byte and is
                        ' placed in BytesDummy(1). Example: bytes 12 34 (hex) become 34 12 00 00
                        ' in the buffer, which BitConverter reads as 0x1234, that is 4660.
                        fp.Read(bytes_t, 0, 1) 'Hi
                        fp.Read(bytes_t2, 0, 1) 'Low
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_ID.m_SID = BitConverter.ToUInt32(BytesDummy, 0)
                        l = l + 2
                        ' Input #4 Service_ID oder Transport_stream_id...
                        fp.Read(bytes_t, 0, 1) 'Hi
                        fp.Read(bytes_t2, 0, 1) 'Low
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_PMT_PID = BitConverter.ToUInt16(BytesDummy, 0) 'Channel #3


                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        ' The 16-bit value is multiplied by 1000 by appending "000" to its decimal
                        ' text, so 11361 becomes "11361000" and then 11361000. The symbol rate
                        ' below is scaled the same way, so 27500 becomes 27500000.
                        Channel(c_counter).m_ID.m_Freq = Convert.ToInt32(Convert.ToString(Convert.ToInt32(BitConverter.ToUInt16(BytesDummy, 0))) + New String("000"))
                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_SybleRate = Convert.ToInt32(Convert.ToString(Convert.ToInt32(BitConverter.ToUInt16(BytesDummy, 0))) + New String("000"))
                        ReDim BytesDummy(3)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        Channel(c_counter).m_FEC = BitConverter.ToInt16(BytesDummy, 0)

                        ' Record offset 13 is read and dropped. Polarization comes from offset 14
                        ' and the LNB number from the single byte at offset 15. Each is converted
                        ' from a buffer whose other bytes are zero.
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        Channel(c_counter).m_Polar = BitConverter.ToInt32(BytesDummy, 0)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        Channel(c_counter).m_ID.m_LNB = BitConverter.ToUInt16(BytesDummy, 0)
                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_VideoPid = BitConverter.ToUInt16(BytesDummy, 0)

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)

                        ' The stream table is recreated here, so only stream 0 carries the audio
                        ' PID just read. Its type is 1 when the PID is positive and 0 otherwise.
                        ReDim Channel(c_counter).m_LngStreams(0 To 40)
                        Channel(c_counter).m_CurrentAudio = Int(0)
                        Channel(c_counter).m_LngStreamCount = 1
                        Channel(c_counter).m_LngStreams(0).m_Pid = BitConverter.ToInt16(BytesDummy, 0) 'Audio pid
                        If Channel(c_counter).m_LngStreams(0).m_Pid > 0 Then
                            Channel(c_counter).m_LngStreams(0).m_StreamType = ChrW(1)
                        Else
                            Channel(c_counter).m_LngStreams(0).m_StreamType = ChrW(0)
                        End If

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_ID.m_PCR = BitConverter.ToUInt16(BytesDummy, 0) 'PCR-PID

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        ' ToBoolean tests the first buffer byte, which is the second byte of the
                        ' field. CByte(True) is 255, so m_Crypted becomes 255 for any nonzero
                        ' value there and 0 otherwise.
                        Channel(c_counter).m_Crypted = CByte(BitConverter.ToBoolean(BytesDummy, 0)) ' = &HFF
                        BytesDummy = New Byte(3) {}
                        ' If this slot already holds a nonzero AC3 PID, stream 1 becomes an AC3
                        ' entry with that PID, and streams 2 to 39 get languages decoded from four
                        ' zero bytes. Otherwise streams 1 to 39 get those languages.
                        If System.Convert.ToInt16(Channel(c_counter).m_AC3_PID) <> 0 Then
                            Channel(c_counter).m_LngStreams(1).m_StreamType = ChrW(4)
                            Channel(c_counter).m_LngStreams(1).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes("AC3" + New String(ControlChars.NullChar, 4 - Len("AC3"))))
                            Channel(c_counter).m_LngStreams(1).m_Pid = Convert.ToInt16(Channel(c_counter).m_AC3_PID)
                            For i2 = 2 To 39
                                Channel(c_counter).m_LngStreams(i2).m_Language = UnicodeLib.GetString(BytesDummy)
                            Next

                        Else
                            For i2 = 1 To 39
                                Channel(c_counter).m_LngStreams(i2).m_Language = UnicodeLib.GetString(BytesDummy)
                            Next
                        End If

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_ECM_PID = BitConverter.ToUInt16(BytesDummy, 0)

                        ReDim BytesDummy(3)
                        ' Offsets 26 and 27 are skipped. The buffer is zeroed before the
                        ' conversion, so m_DeviceID_m_Type is always 0 for this format.
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)

                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        ReDim BytesDummy(3)
                        Channel(c_counter).m_DeviceID_m_Type = BitConverter.ToUInt16(BytesDummy, 0)

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        Channel(c_counter).m_TeletextPid = BitConverter.ToUInt16(BytesDummy, 0)

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)

                        ' TID is a 16-bit big-endian value. The upper two buffer bytes are still
                        ' zero from the ReDim before the teletext field.
                        Channel(c_counter).m_ID.m_TID = BitConverter.ToUInt32(BytesDummy, 0)

                        bytes = New Byte(127) {} 'reset 
                        ' The caption occupies 24 bytes at offset 32. It is read into a fresh
                        ' 128-byte buffer and passed through UnicodeLib and UTF8Lib, like the
                        ' marker.
                        l = l + 24
                        fp.Read(bytes, 0, 24)
                        c_caption = UnicodeLib.GetString(bytes)

                        Channel(c_counter).m_Caption = (UTF8Lib.GetString(UnicodeLib.GetBytes(c_caption)))
                        'service-Caption

                        'languages[0-39], empty / us / de / fr
                        ReDim BytesDummy(3) ' reset
                        ' Offsets 56 to 59 feed the language of stream 0. An empty decoded string
                        ' is replaced by one space, so the field is never zero-length.
                        l = l + 1 'x11x11x02x06
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)
                        Channel(c_counter).m_LngStreams(0).m_Language = UnicodeLib.GetString(BytesDummy)
                        If Len(Channel(c_counter).m_LngStreams(0).m_Language) = 0 Then
                            Channel(c_counter).m_LngStreams(0).m_Language = " "
                        End If
                        l = l + 1 'x00x00x00x00x04x03x02x98x02x10x02x00x0Dx00x00x00x00x10x02x00x00x00x00x00x00x07x19x00x00x00x00x05x2Cx14x10x00x90
                        fp.Read(BytesDummy, 0, 1)
                        l = l + 1
                        fp.Read(BytesDummy, 0, 1)

                        l = l + 2
                        fp.Read(bytes_t, 0, 1)
                        fp.Read(bytes_t2, 0, 1)
                        BytesDummy(0) = bytes_t2(0)
                        BytesDummy(1) = bytes_t(0)
                        ' Offsets 60 and 61 are skipped, and the network ID comes from offsets 62
                        ' and 63, which brings l to exactly 64.
                        Channel(c_counter).m_ID.m_NID = BitConverter.ToUInt32(BytesDummy, 0)

                        ReDim BytesDummy(3)
                        ReDim bytes(127)

                        ' Fields the format does not carry get fixed defaults. The zeroed buffers
                        ' supply zero for the AC3 PID, mask, quality, level and channel number,
                        ' and the network and device texts decode from 128 zero bytes.
                        Channel(c_counter).m_StructSize = empty_m_StructSize

                        Channel(c_counter).m_AC3_PID = BitConverter.ToUInt16(BytesDummy, 0) 'ac3_pid
                        Channel(c_counter).m_LngStreamCount = Int(1)
                        Channel(c_counter).m_CurrentSubtitle = ControlChars.NullChar
                        Channel(c_counter).m_ChannelMask = BytesDummy(0)
                        Channel(c_counter).m_Qam = Convert.ToUInt32(2)
                        Channel(c_counter).m_Quality = BytesDummy(0)
                        Channel(c_counter).m_Level = BytesDummy(0)
                        Channel(c_counter).m_ChannelNumber = BytesDummy(0)
                        Channel(c_counter).m_IsCanUpdate = True
                        Channel(c_counter).m_bAdultChannel = False

                        Channel(c_counter).m_bIsAvcVideo = True
                        Channel(c_counter).m_bIsDVB_S2 = True

                        Channel(c_counter).m_Ratio = Convert.ToUInt32(0)

                        Channel(c_counter).m_ServiceLabel = ("ProgEdit" + New String(ControlChars.NullChar, 32 - Len("ProgEdit")))
                        Channel(c_counter).m_ProviderLabel = ("DVSO DVB" + New String(ControlChars.NullChar, 32 - Len("DVSO DVB")))

                        Channel(c_counter).m_NetworkName = UnicodeLib.GetString(bytes)
                        Channel(c_counter).m_DeviceID_m_DllID = UnicodeLib.GetString(bytes)
                        ' The finished record is passed by index to do_check_ServiceStatus before
                        ' the next record is read.
                        do_check_ServiceStatus(False, True, False, c_counter)

                        ' The fields above already add up to 64, so this loop reads nothing. It
                        ' would consume the rest of a 64-byte record if fewer bytes had been read.
                        Do Until l >= 64
                            l = l + 1
                            fp.Read(BytesDummy, 0, 1)

                        Loop

                        If c_counter Mod 500 = 0 Then
                            lbl_Items.Text = c_counter.ToString
                            ' The position label here is an estimate, not the stream position. At
                            ' slot 1000 it shows m_HeaderSize + 1000 × empty_m_StructSize.
                            l_fileposition.Text = ("/ " & Convert.ToString(Convert.ToInt32(Header.m_HeaderSize) + (c_counter * empty_m_StructSize)))
                            l_fileposition.Refresh()
                            lbl_Items.Refresh()
                        End If

                    Else
                        Exit While
                    End If
                End While
                ' The count becomes the last slot index used, which is the slot that received the
                ' final record.
                Header.m_ItemCount = Convert.ToUInt32(c_counter)
                '-----------------------------------------------------------------------------------------------
            Case "sdx"
                '-----------------------------------------------------------------------------------------------
                '  16394  SAT.Rai-1 DIG11361 H  27500 ID=801 C=41 SID=4304 OID=0001           PID=0000 TID=F080 NID=0000 S=08 SYSTEM=1 AUDIO=0000 VIDEO=0000 TXT=0000 PCR=0000
                '-----------------------------------------------------------------------------------------------
                Dim reader As New System.IO.StreamReader(fp, System.Text.Encoding.Default)
                Dim last_satpos As String
                Dim position_diseqc As Short 'start with primary-satellite 
                ReDim Preserve Channel(0 To 100000)
                ' Every line read, blank or not, becomes one channel. The column numbers below are
                ' 1-based Mid positions in the space-padded line.
                While reader.Peek <> -1
                    c_caption = reader.ReadLine()

                    'dreambox neutrino sources...
                    c_caption = c_caption + "                                                                                                                                                                                                                                              "

                    c_counter = c_counter + 1
                    ReDim Channel(c_counter).m_LngStreams(0 To 40)
                    ' All 40 streams start with zero PIDs, type 1, and a language of four null
                    ' characters encoded through UTF8Lib and decoded through UnicodeLib.
                    For stream_index As Integer = 0 To 39
                        Channel(c_counter).m_LngStreams(stream_index).m_ancillary_page_id_MagazineNumber = Convert.ToInt16(0)
                        Channel(c_counter).m_LngStreams(stream_index).m_compostion_page_id_PageNumber = Convert.ToInt16(0)
                        Channel(c_counter).m_LngStreams(stream_index).m_SubType = Convert.ToByte(0)
                        Channel(c_counter).m_LngStreams(stream_index).m_Pid = Convert.ToInt16(0)
                        Channel(c_counter).m_LngStreams(stream_index).m_StreamType = ChrW(1)
                        Channel(c_counter).m_LngStreams(stream_index).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes("" & New String(ControlChars.NullChar, 4 - Len(""))))
                    Next

                    '===============================================
                    sdx_name = RTrim(Mid(c_caption, 44, 8) + Mid(c_caption, 116, 56))
                    ' sdx_name joins columns 44-51 and 116-171 (8 + 56 characters), so its trimmed
                    ' length never exceeds 64 and the null padding count never goes negative. The
                    ' same holds for the 32-character provider, network and service fields.
                    Channel(c_counter).m_Caption = RTrim(sdx_name) + New String(ControlChars.NullChar, 64 - Len(RTrim(sdx_name)))
                    '===============================================
                    Channel(c_counter).m_ProviderLabel = RTrim(Mid(c_caption, 172, 32)) + New String(ControlChars.NullChar, 32 - Len(RTrim(Mid(c_caption, 172, 32))))
                    Channel(c_counter).m_ChannelNumber = c_counter
                    Channel(c_counter).m_ECM_PID = Convert.ToUInt16(0)
                    ' The frequency comes from columns 34-42 as it stands, without the scaling
                    ' applied to the symbol rate.
                    Channel(c_counter).m_ID.m_Freq = Convert.ToInt32(Str2Int(Mid(c_caption, 34, 9)))

                    ' last_satpos starts as Nothing, which VB compares equal to "". The padded field
                    ' is never empty, so the first line always counts as a change and gets LNB 0.
                    ' Each later change in columns 52 to 55 moves the following lines to the next
                    ' LNB.
                    If Mid(c_caption, 52, 4) <> last_satpos Then
                        position_diseqc += 1
                        last_satpos = Mid(c_caption, 52, 4)
                    End If
                    ' Example: lines whose columns 52-55 read 0192, 0192, 0130, 0192 get LNB 0, 0,
                    ' 1, 2. Every change counts, even a return to an earlier value.
                    Channel(c_counter).m_ID.m_LNB = Convert.ToUInt16(position_diseqc - 1)
                    Channel(c_counter).m_NetworkName = RTrim(Mid(c_caption, 204, 32)) + New String(ControlChars.NullChar, 32 - Len(RTrim(Mid(c_caption, 204, 32))))

                    ' Fixed columns: NID 93-97, PCR 84-87, PMT 236-239, satellite position 52-55,
                    ' SID 88-92, symbol rate 70-74, TID 98-102, video 76-79. All of them go
                    ' through Str2Int.
                    Channel(c_counter).m_ID.m_NID = Convert.ToUInt32(Str2Int(Mid(c_caption, 93, 5)))
                    Channel(c_counter).m_ID.m_PCR = Convert.ToUInt16(Str2Int(Mid(c_caption, 84, 4)))
                    Channel(c_counter).m_PMT_PID = Convert.ToUInt16(Str2Int(Mid(c_caption, 236, 4)))
                    Channel(c_counter).m_Qam = Convert.ToUInt32(2)
                    Channel(c_counter).m_ID.m_SatPosition = Convert.ToUInt16(Str2Int(Mid(c_caption, 52, 4)))
                    Channel(c_counter).m_ServiceLabel = RTrim(Mid(sdx_name, 1, 32)) + New String(ControlChars.NullChar, 32 - Len(RTrim(Mid(sdx_name, 1, 32))))
                    Channel(c_counter).m_ID.m_SID = Convert.ToUInt32(Str2Int(Mid(c_caption, 88, 5)))
                    ' The symbol rate is multiplied by 1000 by appending "000" to the text. If
                    ' Str2Int yields 27500, the result is 27500000.
                    Channel(c_counter).m_SybleRate = Convert.ToInt32(Str2Int(Mid(c_caption, 70, 5)) & "000")
                    Channel(c_counter).m_ServiceStatus = Convert.ToByte(0)
                    Channel(c_counter).m_ID.m_TID = Convert.ToUInt32(Str2Int(Mid(c_caption, 98, 5)))
                    Channel(c_counter).m_VideoPid = Convert.ToUInt16(Str2Int(Mid(c_caption, 76, 4)))

                    ' Column 29 selects the service type: T for television, R and D both for
                    ' radio, and anything else for reserved.
                    Select Case (Mid(c_caption, 29, 1))
                        Case "T" : Channel(c_counter).m_Service_Type = SERVICE_TYPE.DIGITAL_TELEVISION_SERVICE
                        Case "R" : Channel(c_counter).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
                        Case "D" : Channel(c_counter).m_Service_Type = SERVICE_TYPE.DIGITAL_RADIO_SOUND_SERVICE
                        Case Else : Channel(c_counter).m_Service_Type = SERVICE_TYPE.RESERVED
                    End Select
                    If Mid(c_caption, 103, 3) = "" Then
                        Channel(c_counter).m_LngStreams(0).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(" " + New String(ControlChars.NullChar, 4 - Len(" "))))
                    Else
                        Channel(c_counter).m_LngStreams(0).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(Mid(c_caption, 103, 3) + New String(ControlChars.NullChar, 4 - Len(Mid(c_caption, 103, 3)))))
                    End If
                    Channel(c_counter).m_LngStreams(0).m_Pid = Convert.ToInt16(Str2Int(Mid(c_caption, 80, 4)))
                    Channel(c_counter).m_LngStreamCount = Convert.ToByte("1")
                    Channel(c_counter).m_CurrentAudio = Int(0)

                    Channel(c_counter).m_TeletextPid = Convert.ToUInt16(Str2Int(Mid(c_caption, 240, 4)))

                    Channel(c_counter).m_AC3_PID = Convert.ToUInt16(Str2Int(Mid(c_caption, 244, 4)))
                    Channel(c_counter).m_FEC = (Str2Int(Mid(c_caption, 75, 1)))
                    ' Columns 112-115 mark the service as unscrambled (0) when they contain an
                    ' underscore or are blank, and as scrambled (&HFF) otherwise.
                    If InStr(Mid(c_caption, 112, 4), "_") > 0 Or Len(LTrim(Mid(c_caption, 112, 4))) < 1 Then Channel(c_counter).m_Crypted = 0 Else Channel(c_counter).m_Crypted = &HFF
                    Channel(c_counter).m_Polar = Convert.ToInt32(Str2Int(Mid(c_caption, 43, 1))) 'regelt das Tuning: horiz., vert., unbekannt
                    Channel(c_counter).m_IsCanUpdate = True

                    do_check_ServiceStatus(False, True, True, c_counter)

                    If c_counter Mod 500 = 0 Then
                        lbl_Items.Text = c_counter.ToString
                        l_fileposition.Text = ("/ " & Convert.ToString(Convert.ToInt32(Header.m_HeaderSize) + (c_counter * empty_m_StructSize)))
                        l_fileposition.Refresh()
                        lbl_Items.Refresh()
                    End If

                End While
                ' The count is the last filled slot. Closing the reader also closes fp.
                Header.m_ItemCount = Convert.ToUInt32(c_counter)
                reader.Close()
                '-----------------------------------------------------------------------------------------------
            Case "xml"
                '-----------------------------------------------------------------------------------------------

                '    <sat name="DigitV (19.2E)" flags="1" diseqc="0" position="1920" uni_lnb="" uni_pin="" uni_qrg="0">
                '      <transponder id="0x409" onid="0x1105" frequency="11095000" inversion="2" symbol_rate="32700000" fec_inner="5" polarization="0" system="0" modulation="2" flags="0">
                '<channel service_id="0x9159" action="remove" name="RAI 2 0" service_type="0x01" />
                ' *******************************************************************
                ' channel ID = static_cast<unsigned int>(ts_channel["service_id"]) & 0xFFFF;
                ' *******************************************************************

                Dim reader As New System.IO.StreamReader(fp, System.Text.Encoding.Default)
                ReDim Preserve Channel(0 To 100000)

                While reader.Peek <> -1
                    c_caption = reader.ReadLine

                    ' remove tabs from the line
                    c_caption = Replace(c_caption, vbTab, " ")

                    'handle headerconditions
                    If InStr(1, LCase(c_caption), "</zapit>") > 0 Then in_header = False : Exit While
                    ' The </zapit> test just above ends the loop at once, so nothing after the
                    ' closing tag is read. The other closing tags only clear their flag.
                    If InStr(1, LCase(c_caption), "</sat>") > 0 Then in_sat = False
                    If InStr(1, LCase(c_caption), "</transponder>") > 0 Then in_transponder = False

                    ' A channel line counts only inside all three open elements, so a <channel>
                    ' line before any <transponder> is ignored.
                    If in_header And in_sat And in_transponder And InStr(1, LCase(c_caption), "<channel") > 0 Then 'Parse Channel
                        c_counter = c_counter + 1
                        ' Every channel starts from fixed defaults for the values the file does
                        ' not provide. It gets 40 streams with zero PID and an empty language, and
                        ' stream 0 is then given a single-space language.
                        ReDim Channel(c_counter).m_LngStreams(0 To 40)
                        Channel(c_counter).m_PMT_PID = Convert.ToUInt16(0) 'Channel #3
                        Channel(c_counter).m_ID.m_PCR = Convert.ToUInt16(0) 'Channel #18
                        Channel(c_counter).m_AC3_PID = Convert.ToUInt16(0) 'Channel #19
                        Channel(c_counter).m_ChannelNumber = "0" + New String(ControlChars.NullChar, 63) 'Channel #23
                        Channel(c_counter).m_ECM_PID = Convert.ToUInt16(0) 'Channel #26
                        Channel(c_counter).m_LngStreamCount = Convert.ToByte("0") 'Channel #29
                        Channel(c_counter).m_CurrentAudio = Int(0)
                        Channel(c_counter).m_Qam = Convert.ToUInt32(2) 'Channel #32
                        Channel(c_counter).m_ProviderLabel = "Neutrino" + New String(ControlChars.NullChar, 32 - Len("Neutrino")) 'Channel #38
                        Channel(c_counter).m_ServiceLabel = "ProgEdit" + New String(ControlChars.NullChar, 32 - Len("ProgEdit")) 'Channel #39
                        Channel(c_counter).m_TeletextPid = Convert.ToUInt16(0) 'Channel #15
                        Channel(c_counter).m_VideoPid = Convert.ToUInt16(0) 'Channel #17
                        Channel(c_counter).m_ServiceStatus = Convert.ToByte(0) 'Channel #49
                        Channel(c_counter).m_Crypted = 0 'Channel #50
                        Channel(c_counter).m_IsCanUpdate = True 'Channel #51
                        Channel(c_counter).m_bAdultChannel = False
                        Channel(c_counter).m_bIsAvcVideo = True
                        Channel(c_counter).m_bIsDVB_S2 = False
                        Channel(c_counter).m_bIsAvcVideo = False

                        For i2 = 0 To 39
                            Channel(c_counter).m_LngStreams(i2).m_ancillary_page_id_MagazineNumber = Convert.ToInt16(0)
                            Channel(c_counter).m_LngStreams(i2).m_compostion_page_id_PageNumber = Convert.ToInt16(0)
                            Channel(c_counter).m_LngStreams(i2).m_SubType = Convert.ToByte(0)
                            Channel(c_counter).m_LngStreams(i2).m_Pid = Convert.ToInt16(0)
                            Channel(c_counter).m_LngStreams(i2).m_StreamType = ChrW(1)
                            Channel(c_counter).m_LngStreams(i2).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes("" & New String(ControlChars.NullChar, 4 - Len(""))))
                        Next

                        Channel(c_counter).m_LngStreams(0).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(" " + New String(ControlChars.NullChar, 4 - Len(" ")))) 'Channel #29
                        ' Satellite and transponder values come from the latest <sat> and
                        ' <transponder> lines, not from the channel line.
                        Channel(c_counter).m_ID.m_SatPosition = Convert.ToUInt16(sat_id)
                        Channel(c_counter).m_FEC = fecinner
                        Channel(c_counter).m_ID.m_Freq = Freq
                        Channel(c_counter).m_ID.m_LNB = Convert.ToUInt16(diseqc)
                        ' The satellite name is cut or padded to 32 characters with nulls.
                        Channel(c_counter).m_NetworkName = Mid(sat_name + New String(ControlChars.NullChar, 32), 1, 32) 'Channel #43
                        Channel(c_counter).m_ID.m_NID = Convert.ToUInt32(onid)
                        Channel(c_counter).m_Polar = Polarization
                        Channel(c_counter).m_SybleRate = Symbol_Rate
                        Channel(c_counter).m_ID.m_TID = Convert.ToUInt32(ts_id)

                        ' Input #1 SID
                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " service_id=" + ControlChars.Quote) + 13, Len(c_caption))
                        ' Each attribute is found by searching for a space, the name, an equals
                        ' sign and a quote, and the text is cut to start right after that quote;
                        ' 13 is the length of ' service_id="'. The value up to the next quote is
                        ' parsed as hexadecimal, so "0x9159" gives 37209.
                        TempInt = Convert.ToInt32(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1), 16)

                        'Action-Type
                        ' Input Action NULL, Add, Replace, Remove to action-Enum
                        If InStr(1, LCase(c_caption), " action=") > 0 Then
                            ' Each search cuts c_caption further, so the attributes must appear in
                            ' the order service_id, action, name, service_type. An action value
                            ' other than the four names leaves m_Action as it was.
                            c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " action=" + ControlChars.Quote) + 9, Len(c_caption))
                            Select Case UCase(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))
                                Case "NULL" : Channel(c_counter).m_Action = ACTION_TYPE.NULL
                                Case "ADD" : Channel(c_counter).m_Action = ACTION_TYPE.ADD
                                Case "REPLACE" : Channel(c_counter).m_Action = ACTION_TYPE.REPLACE
                                Case "REMOVE" : Channel(c_counter).m_Action = ACTION_TYPE.REMOVE
                            End Select
                        Else : Channel(c_counter).m_Action = ACTION_TYPE.NULL
                        End If

                        ' Input Channel names, Caption ehrm name="   RAI 2 0  " 

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " name=" + ControlChars.Quote) + 7, Len(c_caption))
                        ' Entities in the name are decoded, so "A&amp;B" becomes "A&B".
                        c_ServiceLabel = System.Net.WebUtility.HtmlDecode(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        'service_type enum find!
                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " service_type=" + ControlChars.Quote) + 15, Len(c_caption))
                        ' service_type is also hexadecimal: "0x01" gives 1, which is stored
                        ' directly as m_Service_Type.
                        service_type_code = Convert.ToInt32(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1), 16)

                        ' The caption is cut or padded the same way to 64 characters.
                        Channel(c_counter).m_Caption = Mid(c_ServiceLabel + New String(ControlChars.NullChar, 64), 1, 64)

                        Channel(c_counter).m_ID.m_SID = Convert.ToUInt32(TempInt)
                        Channel(c_counter).m_Service_Type = service_type_code
                        ' The record is passed to do_check_ServiceStatus only after the SID and
                        ' service type are set.
                        do_check_ServiceStatus(False, True, False, c_counter)

                        If c_counter Mod 500 = 0 Then
                            lbl_Items.Text = c_counter.ToString
                            l_fileposition.Text = ("/ " & Convert.ToString(Convert.ToInt32(Header.m_HeaderSize) + (c_counter * empty_m_StructSize)))
                            l_fileposition.Refresh()
                            lbl_Items.Refresh()
                        End If

                    End If

                    '<zapit magic_id="0x48554D41"
                    'zapit set to true
                    If InStr(1, LCase(c_caption), "<zapit") > 0 Then in_header = True
                    'sat set to true
                    If InStr(1, LCase(c_caption), "<sat") > 0 Then
                        ' The name attribute is used twice. Str2Int of it becomes sat_id, which is
                        ' stored as m_SatPosition, and the raw text becomes sat_name for
                        ' m_NetworkName.
                        in_sat = True
                        'sat_name=, diseqc=
                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " name=" + ControlChars.Quote) + 7, Len(c_caption))
                        sat_id = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        sat_name = Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1)

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " diseqc=" + ControlChars.Quote) + 9, Len(c_caption))
                        ' diseqc must come after name on the line. It becomes m_ID.m_LNB for the
                        ' channels that follow.
                        diseqc = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                    End If
                    If InStr(1, LCase(c_caption), "<transponder") > 0 Then
                        ' The attributes must appear in this order because each search cuts the
                        ' line further: id, onid, frequency, inversion, symbol_rate, fec_inner,
                        ' polarization.
                        in_transponder = True
                        'tp_id=, onid=, frequency=, inversion=, symbol_rate=, fec_inner=, polarization=

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " id=" + ControlChars.Quote) + 5, Len(c_caption))
                        ' id and onid are hexadecimal, so "0x409" gives 1033. frequency is decimal
                        ' and used unscaled, and the remaining attributes go through Str2Int.
                        ts_id = Convert.ToInt32(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1), 16)

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " onid=" + ControlChars.Quote) + 7, Len(c_caption))
                        onid = Convert.ToInt32(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1), 16)

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " frequency=" + ControlChars.Quote) + 12, Len(c_caption))
                        Freq = Convert.ToInt32(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " inversion=" + ControlChars.Quote) + 12, Len(c_caption))
                        inversion = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " symbol_rate=" + Chr(34)) + 14, Len(c_caption))
                        Symbol_Rate = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " fec_inner=" + ControlChars.Quote) + 12, Len(c_caption))
                        fecinner = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))

                        c_caption = Mid(c_caption, InStr(1, LCase(c_caption), " polarization=" + ControlChars.Quote) + 15, Len(c_caption))
                        Polarization = Str2Int(Mid(c_caption, 1, InStr(1, c_caption, ControlChars.Quote) - 1))
                    End If
                End While

                ' As with the other text formats, the count becomes the last filled slot.
                Header.m_ItemCount = Convert.ToUInt32(c_counter)
                reader.Close()

            Case "chl"
                'Can't add Chln.sys loading in .Net

                MsgBox("Not ready in this version!")
                ' The .chl extension is recognized but not loaded. The file is closed and nothing
                ' is appended.
                fp.Close()
                GroupBox_ChannelProperties.Show()
                listview_channel.Show()
                listview_channel.Focus()
                stat_bad()
                Exit Sub

        End Select
        Catch ex As Exception
            ' Errors from any branch arrive here. Records already written to Channel stay in the
            ' array, but in the .dvb, .sdx and .xml branches Header.m_ItemCount has not been
            ' updated yet.
            fp.Close()
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            MsgBox("File reading error !" + vbLf + "Can it be that the file is corrupted ?")
            stat_bad()
            Exit Sub
        End Try
        fp.Close()
        If Not Channel(1).m_StructSize Or Channel(1).m_StructSize = 0 Then l_structure.Text = empty_m_StructSize

        ' The array is cut to exactly m_ItemCount + 1 slots, which drops the spare capacity added
        ' by the text and .dvb parsers.
        ReDim Preserve Channel(0 To Convert.ToInt32(Header.m_ItemCount))
        ' All records get empty_m_StructSize, including those loaded before this import and binary
        ' records read with a different size. The extra bytes of a .dat record remain in m_Prog.
        For c_counter = 1 To Convert.ToInt32(Header.m_ItemCount)
            Channel(c_counter).m_StructSize = empty_m_StructSize
        Next
        ' The length is derived, not measured. For example, 200 items give m_HeaderSize + 200 ×
        ' Channel(1).m_StructSize, which after the loop above equals empty_m_StructSize.
        Header.m_FileLength = Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + (Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize))

        ' The ID label shows the header ID in hex, green when it equals the expected constant and
        ' red otherwise.
        iID = Convert.ToInt32(Header.m_ID)
        l_ID.Text = "ID:" + Hex(iID)
        If iID <> &H22DFBC3B Then
            l_ID.ForeColor = System.Drawing.Color.Red
        Else
            l_ID.ForeColor = System.Drawing.Color.Green
        End If


        ' The labels cleared before parsing are filled again from the final header and the first
        ' record.
        lbl_Items.Text = Header.m_ItemCount.ToString
        l_structure.Text = Channel(1).m_StructSize.ToString
        l_Version.Text = Header.m_Version.ToString
        l_headersize.Text = Header.m_HeaderSize.ToString
        l_fileposition.Text = "/ " & Convert.ToInt32(Header.m_FileLength)
        l_Version.Refresh()
        l_headersize.Refresh()
        l_fileposition.Refresh()
        lbl_Items.Refresh()
        l_structure.Refresh()

        nothing_has_been_changed = False
        ' After the labels, the list is checked for duplicates and redrawn by the form's own
        ' routines. Then the controls hidden at the start are shown again and
        ' channellisttree_OK4loading is cleared before stat_done.
        Check_channellist4Double(False)
        Display(False)
        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()
        channellisttree_OK4loading = False
        stat_done()

    End Sub


End Class
