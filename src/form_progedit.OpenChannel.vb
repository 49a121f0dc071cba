' Loads a binary channel-list file into the form's shared Header and Channel array, and saves the
' list back when the Save button is clicked. OpenChannel first checks a fixed 32-bit ID, then
' reads four more header fields and jumps to the header size before reading records. Each record's
' first field is its byte size, and the running count Pos is compared with it to decide which
' optional trailing fields exist. Any bytes left in a record beyond the known fields are kept raw.
' Labels on the form show progress and header values as records load.
Imports System.IO
Imports System.Text
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    Public Function OpenChannel() As Boolean

        Dim tempByte(3) As Byte

        Dim c As Integer
        Dim i As Integer
        Dim stream As FileStream

        Dim tempByte128(127) As Byte
        Dim Pos As Integer
        Dim ItemCount As Integer

        Try
            ' FileMode.Open fails if the file is missing or cannot be opened; the user is told and
            ' the function returns False without touching Header or Channel.
            stream = New FileStream(t_FileName.Text, FileMode.Open)
        Catch ex As Exception
            MsgBox("File not found or no full acces to this file!")
            Return False
        End Try


        stream.Read(tempByte, 0, 4)
        ' BitConverter uses the machine's byte order for every multi-byte field in this file.
        Header.m_ID = BitConverter.ToUInt32(tempByte, 0)
        ' A file whose first four bytes don't match the expected ID is rejected and closed before
        ' any record is read.
        If Header.m_ID <> 585088059 Then
            MsgBox("File has an error - Wrong or unknown header-ID in file!", MsgBoxStyle.Critical)
            stream.Close()
            Return False
        End If
        ' nothing_has_been_changed is cleared only once the header ID has matched.
        nothing_has_been_changed = False

        stream.Read(tempByte, 0, 4)
        Header.m_Version = BitConverter.ToUInt32(tempByte, 0)

        stream.Read(tempByte, 0, 4)
        Header.m_HeaderSize = BitConverter.ToUInt32(tempByte, 0)

        stream.Read(tempByte, 0, 4)
        Header.m_FileLength = BitConverter.ToUInt32(tempByte, 0)

        stream.Read(tempByte, 0, 4)
        Header.m_ItemCount = BitConverter.ToUInt32(tempByte, 0)

        ' The records start at m_HeaderSize. A larger header is skipped.
        If stream.Position < Header.m_HeaderSize Then stream.Position = Header.m_HeaderSize

        ' A corrupt item count is capped by the bytes left after the header, so ReDim
        ' cannot allocate a huge array. Example: a count of 1,000,000 with 500 bytes left gives
        ' 500.
        If Convert.ToInt64(Header.m_ItemCount) > stream.Length - stream.Position Then
            ' Integer.MaxValue - 1 keeps ItemCount + 1, the element count ReDim creates below,
            ' inside Integer range.
            ItemCount = Convert.ToInt32(Math.Min(stream.Length - stream.Position, CLng(Integer.MaxValue - 1)))
        Else
            ItemCount = Convert.ToInt32(Header.m_ItemCount)
        End If

        ' Indices run 0 to ItemCount and records are stored from 1, so element 0 stays unused.
        ReDim Channel(ItemCount)

        For c = 1 To ItemCount

            ' A file shorter than the count ends the loop early, leaving later elements at their
            ' defaults.
            If stream.Length = stream.Position Then
                Exit For
            End If

            ' Pos counts the bytes requested so far in this record and is compared with
            ' m_StructSize to choose which optional fields to read.
            Pos = 00
            ' A fresh zeroed buffer lets 2-byte reads be converted with ToUInt32, because the
            ' upper two bytes stay zero and the result is the 16-bit value.
            tempByte = New Byte(3) {}

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_StructSize = BitConverter.ToInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_TID = BitConverter.ToUInt32(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_SID = BitConverter.ToUInt32(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_SatPosition = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_LNB = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_NID = BitConverter.ToUInt32(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_PCR = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_ID.m_Freq = BitConverter.ToInt32(tempByte, 0)

            stream.Read(tempByte128, 0, 128)
            Pos += 128
            Channel(c).m_Caption = UnicodeLib.GetString(tempByte128)

            ' The buffer is re-zeroed after the 128-byte caption, so each 64-byte label is decoded
            ' with a zero upper half instead of leftover caption bytes.
            tempByte128 = New Byte(127) {}

            stream.Read(tempByte128, 0, 64)
            Pos += 64
            Channel(c).m_ServiceLabel = UnicodeLib.GetString(tempByte128)

            stream.Read(tempByte128, 0, 64)
            Pos += 64
            Channel(c).m_ProviderLabel = UnicodeLib.GetString(tempByte128)

            stream.Read(tempByte128, 0, 64)
            Pos += 64
            Channel(c).m_NetworkName = UnicodeLib.GetString(tempByte128)

            ' The 4-byte frequency read filled all four bytes, so the buffer is reset before the
            ' next 2-byte fields.
            tempByte = New Byte(3) {}
            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_VideoPid = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_TeletextPid = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ID.m_PCR = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_PMT_PID = BitConverter.ToUInt16(tempByte, 0)

            stream.Read(tempByte, 0, 2)
            Pos += 2
            Channel(c).m_ECM_PID = BitConverter.ToUInt16(tempByte, 0)

            tempByte = New Byte(3) {}
            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_Crypted = tempByte(0)

            ' ReDim with 40 gives 41 elements; exactly 40 entries of 12 bytes each (1+1+4+2+2+2)
            ' are read, 480 bytes in all, unless the file ends first.
            ReDim Channel(c).m_LngStreams(40)
            For i = 0 To 39

                If stream.Length = stream.Position Then
                    Exit For
                End If

                stream.Read(tempByte, 0, 1)
                Pos += 1

                Channel(c).m_LngStreams(i).m_StreamType = Convert.ToChar(tempByte(0))

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_LngStreams(i).m_SubType = tempByte(0)

                stream.Read(tempByte128, 0, 4)
                Pos += 4
                ' Only the first four bytes of tempByte128 are written and decoded here.
                Channel(c).m_LngStreams(i).m_Language = UnicodeLib.GetString(tempByte128, 0, 4)

                tempByte = New Byte(3) {}

                stream.Read(tempByte, 0, 2)
                Pos += 2
                Channel(c).m_LngStreams(i).m_compostion_page_id_PageNumber = BitConverter.ToInt16(tempByte, 0)

                stream.Read(tempByte, 0, 2)
                Pos += 2
                Channel(c).m_LngStreams(i).m_ancillary_page_id_MagazineNumber = BitConverter.ToInt16(tempByte, 0)

                stream.Read(tempByte, 0, 2)
                Pos += 2
                Channel(c).m_LngStreams(i).m_Pid = BitConverter.ToInt16(tempByte, 0)

                ' When the second character of the language text is "3", the PID just read, still
                ' in tempByte, is also stored as m_AC3_PID; a later matching entry overwrites an
                ' earlier one.
                If Mid$(Channel(c).m_LngStreams(i).m_Language, 2, 1) = "3" Then
                    Channel(c).m_AC3_PID = BitConverter.ToUInt16(tempByte, 0)
                End If
            Next

            tempByte = New Byte(3) {}

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_LngStreamCount = tempByte(0)

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_CurrentAudio = tempByte(0)
            ' Values above 39 are reset to 0 because only entries 0 to 39 were read.
            If Channel(c).m_CurrentAudio > 39 Then
                Channel(c).m_CurrentAudio = 0
            End If

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_CurrentSubtitle = Convert.ToChar(tempByte(0))

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_ChannelMask = tempByte(0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_SybleRate = BitConverter.ToInt32(tempByte, 0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_Qam = BitConverter.ToUInt32(tempByte, 0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_Polar = BitConverter.ToInt32(tempByte, 0)

            tempByte = New Byte(3) {}
            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_Quality = tempByte(0)

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_Level = tempByte(0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_ChannelNumber = BitConverter.ToInt32(tempByte, 0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            ' ToBoolean looks only at the first of the four bytes read; any nonzero byte gives
            ' True.
            Channel(c).m_IsCanUpdate = BitConverter.ToBoolean(tempByte, 0)

            stream.Read(tempByte, 0, 4)
            Pos += 4
            Channel(c).m_Ratio = BitConverter.ToUInt32(tempByte, 0)

            tempByte = New Byte(3) {}

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_bAdultChannel = BitConverter.ToBoolean(tempByte, 0)

            stream.Read(tempByte, 0, 1)
            Pos += 1
            Channel(c).m_bIsAvcVideo = BitConverter.ToBoolean(tempByte, 0)

            ' Records of 884 bytes or more hold two flag bytes here and carry the DVB-S2 and FEC
            ' bytes further on; smaller records hold those two bytes here. When every read
            ' completes, Pos is 861 before this branch and 863 after it on either path.
            If Channel(c).m_StructSize >= 884 Then
                stream.Read(tempByte, 0, 2)
                Pos += 2
                Channel(c).m_UnusedFlags1 = BitConverter.ToUInt16(tempByte, 0)
            Else
                tempByte = New Byte(3) {}

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_bIsDVB_S2 = BitConverter.ToBoolean(tempByte, 0)

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_FEC = tempByte(0)
            End If

            ' Each device field is read only if the record is large enough to contain it: 863+4 =
            ' 867 for the sub ID, 868 for the type, 876 for the DLL ID.
            If Channel(c).m_StructSize >= Pos + 4 Then
                stream.Read(tempByte, 0, 4)
                Pos += 4
                Channel(c).m_DeviceID_m_SubID = BitConverter.ToUInt32(tempByte, 0)
            End If

            If Channel(c).m_StructSize >= Pos + 1 Then
                tempByte = New Byte(3) {}
                stream.Read(tempByte, 0, 1)
                Pos += 1
                ' One byte is read into a zeroed buffer, so the 16-bit conversion yields just that
                ' byte's value.
                Channel(c).m_DeviceID_m_Type = BitConverter.ToUInt16(tempByte, 0)
            End If

            If Channel(c).m_StructSize >= Pos + 8 Then
                tempByte128 = New Byte(127) {}
                stream.Read(tempByte128, 0, 8)
                Pos += 8
                Channel(c).m_DeviceID_m_DllID = UnicodeLib.GetString(tempByte128)
            End If

            ' For an 884-byte record, the eight bytes here bring Pos from 876 to exactly 884, so
            ' nothing is left for m_Prog.
            If Channel(c).m_StructSize >= 884 Then

                tempByte = New Byte(3) {}

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_bIsDVB_S2 = BitConverter.ToBoolean(tempByte, 0)

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_FEC = tempByte(0)


                tempByte = New Byte(3) {}

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_MulticastGroup1 = tempByte(0)

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_MulticastGroup2 = tempByte(0)

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_MulticastGroup3 = tempByte(0)

                stream.Read(tempByte, 0, 1)
                Pos += 1
                Channel(c).m_MulticastGroup4 = tempByte(0)


                stream.Read(tempByte, 0, 2)
                Pos += 2
                Channel(c).m_Port = BitConverter.ToUInt16(tempByte, 0)
            End If

            If Channel(c).m_StructSize > Pos Then

                ' Bytes beyond the known fields are kept raw. Example: a 900-byte record with Pos
                ' 884 reads 16 bytes into an array of 17 elements, since ReDim takes an upper
                ' bound.
                ReDim Channel(c).m_Prog(Channel(c).m_StructSize - Pos)
                stream.Read(Channel(c).m_Prog, 0, Channel(c).m_StructSize - Pos)

            End If

            ' Called once per record with its index, after every field of that record is set.
            do_check_ServiceStatus(False, True, True, c)

            ' Labels are redrawn only every 100 records and on the last one, so a long file does
            ' not repaint after each record.
            If ((c Mod 100) = 0) Or (c = ItemCount) Then

                lbl_Items.Text = c
                l_fileposition.Text = "/ " & stream.Position
                l_fileposition.Refresh()
                lbl_Items.Refresh()
            End If
            If stream.Length = stream.Position Then
                Exit For
            End If

        Next
        ' After a full loop c is ItemCount + 1; after an early exit it is the index of the last
        ' record read.
        lbl_Items.Text = c
        l_fileposition.Text = "/ " & stream.Position
        l_fileposition.Refresh()
        lbl_Items.Refresh()


        ' The check is only true when the loop exited early, because a full loop leaves c one past
        ' UBound(Channel).
        If c <= UBound(Channel) Then
            l_structure.Text = Channel(c).m_StructSize.ToString
        End If
        l_structure.Refresh()

        l_ID.Text = "ID:" & Header.m_ID.ToString
        ' When at least one record exists, the structure label is overwritten with the first
        ' record's size, replacing the value set above.
        If UBound(Channel) >= 1 Then
            l_structure.Text = Channel(1).m_StructSize.ToString
        End If
        l_Version.Text = Header.m_Version.ToString
        l_headersize.Text = Header.m_HeaderSize.ToString
        l_ID.Refresh()
        l_structure.Refresh()
        l_Version.Refresh()
        l_headersize.Refresh()
        stream.Close()

        Return True

    End Function

    Private Sub bt_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Save.Click
        stat_busy()

        ' The list and property panel stay hidden while SaveChannel and the duplicate check run,
        ' and are shown again and focused afterwards.
        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()


        SaveChannel()
        ' The duplicate check runs after saving, on the list as it stands once SaveChannel
        ' returns.
        Check_channellist4Double(False)

        ' The flag is set only after both the save and the duplicate check have returned.
        channellisttree_OK4loading = True

        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()
        stat_done()
    End Sub

End Class
