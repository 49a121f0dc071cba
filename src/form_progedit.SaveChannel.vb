' Writes the in-memory channel list (Header and Channel, both shared with the rest of the form) to
' the file named in t_FileName, picking the format from the last four characters of that name. A
' .dat name gets a binary file: a fixed header padded to m_HeaderSize, then one record per channel
' whose layout depends on m_StructSize and the header version. An .xml name gets a zapit document
' in which channels are sorted by LNB, satellite position and frequency and nested in sat and
' transponder elements. A .txt name is passed to CommandExportChannelList. Status labels are
' cleared first, show progress while writing and are filled with header values at the end.
Imports System.IO
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Records are expected at Channel(1) through Channel(m_ItemCount); index 0 goes into the XML
    ''' sort copy but is never written out. The dat branch also changes Channel itself: a size of 0
    ''' becomes empty_m_StructSize, an empty language becomes four NUL characters, and an empty
    ''' DllID is padded with NULs.
    ''' </summary>
    Public Sub SaveChannel()
        Dim b As Integer, C As Integer
        ' bytval, bytval16 and nullarray are replaced by each GetBytes result, so their declared
        ' lengths don't limit what is written; each Write names its own byte count.
        Dim bytval(3), bytval16(1) As Byte
        Dim ID As Long
        Dim bFileStream As System.IO.FileStream
        Dim extension As String
        Dim nullarray(127) As Byte
        Dim str As String, StreamWriter1 As System.IO.StreamWriter
        Const nullstring As String = ""
        Dim k As Integer, m As Integer, LNBInt As Integer, freq As Integer
        Dim service_typeValue As Integer, ServiceLabel As Object, actionAttribute As String, actionValue As Short
        Dim nextPolar, nextSrate, nextTsid, nextNid, nextFec, nextFreq As String
        Dim btxtSavechannel As Boolean, btxtSavesat As Boolean

        ' Blanking and refreshing the labels at once removes values left from an earlier load or
        ' save before the possibly long write begins.
        Me.l_ID.Text = ""
        Me.l_structure.Text = ""
        Me.l_Version.Text = ""
        Me.l_headersize.Text = ""
        Me.l_ID.Refresh()
        Me.l_structure.Refresh()
        Me.l_Version.Refresh()
        Me.l_headersize.Refresh()
        ' Nothing is written and no file is created when the header has no items or Channel has no
        ' element past index 0.
        If CType(Header.m_ItemCount, Integer) = 0 Then Exit Sub
        If UBound(Channel) < 1 Then Exit Sub
        ' Only the last four characters are tested, lowercased, so "List.DAT" counts as dat but
        ' "list.dat.bak" is refused. InStr returns a position, and any non-zero position reads as
        ' True.
        If InStr(LCase(Strings.Right(Me.t_FileName.Text, 4)), ".dat") Then
            extension = "dat"
        Else
            If InStr(LCase(Strings.Right(Me.t_FileName.Text, 4)), ".xml") Then
                extension = "xml"
            Else
                If InStr(LCase(Strings.Right(Me.t_FileName.Text, 4)), ".txt") Then
                    extension = "txt"
                Else
                    MsgBox("File >" & t_FileName.Text & "< not supported !")
                    Me.stat_bad()
                    Exit Sub
                End If
            End If
        End If

        ' FileMode.Create makes a new file or truncates an existing one, so the target's old
        ' contents are gone from here on, whichever branch runs.
        bFileStream = New System.IO.FileStream(t_FileName.Text, System.IO.FileMode.Create)
        If CType(Header.m_ItemCount, Integer) = 0 Then Exit Sub
        Select Case extension

            Case "dat"
                If CType(Header.m_Version, Integer) < 1 Then bFileStream.Close() : Exit Sub
                ID = CType(Header.m_ID, Long)
                Me.l_ID.Text = "ID:" & Hex(ID)

                ' The header ID is compared with one expected constant: a match turns the label
                ' green and anything else turns it red, but the save goes on either way.
                If ID <> &H22DFBC3B Then
                    Me.l_ID.ForeColor = Color.Red
                Else
                    Me.l_ID.ForeColor = Color.Green
                End If
                Me.l_Version.Text = (Header.m_Version.ToString)

                ' Five 4-byte header fields follow in this order: ID, version, header size, file
                ' length and item count. Each is the first four bytes of BitConverter output, in
                ' the machine's byte order.
                bytval = System.BitConverter.GetBytes(Header.m_ID)
                bFileStream.Write(bytval, 0, 4)
                bytval = System.BitConverter.GetBytes(Header.m_Version)
                bFileStream.Write(bytval, 0, 4)
                bytval = System.BitConverter.GetBytes(Header.m_HeaderSize)
                bFileStream.Write(bytval, 0, 4)
                ' The header size plus each record's size, a record of size 0 counting as the
                ' default size it is written with below. Example: header size 20, 1000 items and
                ' 884-byte records give 884020.
                Header.m_FileLength = CType(Header.m_HeaderSize, Integer)
                For b = 1 To CType(Header.m_ItemCount, Integer)
                    Header.m_FileLength += If(Channel(b).m_StructSize = 0, empty_m_StructSize, Channel(b).m_StructSize)
                Next
                Me.l_headersize.Text = (Header.m_HeaderSize.ToString)
                bytval = System.BitConverter.GetBytes(Header.m_FileLength)
                bFileStream.Write(bytval, 0, 4)

                bytval = System.BitConverter.GetBytes(Header.m_ItemCount)
                bFileStream.Write(bytval, 0, 4)
                ' Zero padding up to m_HeaderSize makes the first record start at m_HeaderSize.
                While bFileStream.Position < Header.m_HeaderSize
                    bFileStream.WriteByte(0)
                End While

                ' ps counts the bytes written for the current record. The fixed part up to the AVC
                ' flag comes to 861 bytes. Later blocks add fields only while m_StructSize leaves
                ' room, and the tail pads the record to exactly m_StructSize bytes.
                For b = 1 To CType(Header.m_ItemCount, Integer)
                    Dim ps As Integer = 0
                    ' The default size is stored back into the record so that the size tests and
                    ' the tail padding below use it too.
                    If Channel(b).m_StructSize = 0 Then
                        Channel(b).m_StructSize = empty_m_StructSize
                    End If
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_StructSize)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_TID)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_SID)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_SatPosition)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_LNB)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_NID)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_PCR)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval = System.BitConverter.GetBytes(Channel(b).m_ID.m_Freq)
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4

                    ' Each text field has a fixed width of 128 or 64 bytes. Write needs the
                    ' encoded array to hold at least that many bytes, and any bytes past the width
                    ' are dropped.
                    nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_Caption)
                    bFileStream.Write(nullarray, 0, 128)
                    ps += 128
                    nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_ServiceLabel)
                    bFileStream.Write(nullarray, 0, 64)
                    ps += 64
                    nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_ProviderLabel)
                    bFileStream.Write(nullarray, 0, 64)
                    ps += 64
                    nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_NetworkName)
                    bFileStream.Write(nullarray, 0, 64)
                    ps += 64

                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_VideoPid)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_TeletextPid)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    ' The PCR value is written a second time here, after the teletext PID.
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ID.m_PCR)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_PMT_PID)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_ECM_PID)
                    bFileStream.Write(bytval16, 0, 2)
                    ps += 2

                    ' Writing one byte of a two-byte GetBytes result keeps only its first byte,
                    ' which is the low byte on a little-endian machine, so values above 255 lose
                    ' their high part.
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_Crypted, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1

                    ' Exactly 40 stream slots are written, whatever m_LngStreamCount holds. Each
                    ' is 12 bytes (type 1, subtype 1, language 4, two page values of 2 each, PID
                    ' 2), so 480 in all, and m_LngStreams needs at least 40 entries.
                    C = 0
                    Do
                        bytval16 = System.BitConverter.GetBytes(Channel(b).m_LngStreams(C).m_StreamType)
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1
                        bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_LngStreams(C).m_SubType, Short))
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1

                        ' An empty language is replaced in the record itself by four NUL
                        ' characters, so the 4-byte write below has bytes to take.
                        If Len(Channel(b).m_LngStreams(C).m_Language) = 0 Then
                            Channel(b).m_LngStreams(C).m_Language = UnicodeLib.GetString(UTF8Lib.GetBytes(nullstring & New String(Chr(0), 4 - Len(nullstring))))
                        End If
                        nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_LngStreams(C).m_Language)
                        bFileStream.Write(nullarray, 0, 4)
                        ps += 4
                        bytval16 = System.BitConverter.GetBytes(Channel(b).m_LngStreams(C).m_compostion_page_id_PageNumber)
                        bFileStream.Write(bytval16, 0, 2)
                        ps += 2
                        bytval16 = System.BitConverter.GetBytes(Channel(b).m_LngStreams(C).m_ancillary_page_id_MagazineNumber)
                        bFileStream.Write(bytval16, 0, 2)
                        ps += 2
                        bytval16 = System.BitConverter.GetBytes(Channel(b).m_LngStreams(C).m_Pid)
                        bFileStream.Write(bytval16, 0, 2)
                        ps += 2

                        C += 1
                    Loop Until C > 39

                    ' The number of slots in use follows the 40 slots.
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_LngStreamCount, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_CurrentAudio, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval16 = System.BitConverter.GetBytes(Channel(b).m_CurrentSubtitle)
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_ChannelMask, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval = System.BitConverter.GetBytes(Channel(b).m_SybleRate)
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4
                    bytval = System.BitConverter.GetBytes(Channel(b).m_Qam)
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4
                    bytval = System.BitConverter.GetBytes(CType(Channel(b).m_Polar, Integer))
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_Quality, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_Level, Short))
                    bFileStream.Write(bytval16, 0, 1)
                    ps += 1
                    bytval = System.BitConverter.GetBytes(Channel(b).m_ChannelNumber)
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4
                    ' The update flag takes one byte followed by three zero bytes, so this field
                    ' fills 4 bytes and ps moves by 4.
                    bytval = System.BitConverter.GetBytes(Channel(b).m_IsCanUpdate)
                    bFileStream.Write(bytval, 0, 1)
                    bFileStream.WriteByte(0)
                    bFileStream.WriteByte(0)
                    bFileStream.WriteByte(0)

                    ps += 4

                    bytval = System.BitConverter.GetBytes(Channel(b).m_Ratio)
                    bFileStream.Write(bytval, 0, 4)
                    ps += 4

                    bytval = System.BitConverter.GetBytes(Channel(b).m_bAdultChannel)
                    bFileStream.Write(bytval, 0, 1)
                    ps += 1
                    bytval = System.BitConverter.GetBytes(Channel(b).m_bIsAvcVideo)
                    bFileStream.Write(bytval, 0, 1)
                    ps += 1

                    ' Both branches add 2 bytes, so ps is 863 after this step for any size. At 884
                    ' or more these bytes hold m_UnusedFlags1, and the DVB-S2 flag and FEC move to
                    ' the block at the end; below 884 the flag and FEC go here.
                    If Channel(b).m_StructSize >= 884 Then
                        bytval = System.BitConverter.GetBytes(Channel(b).m_UnusedFlags1)
                        bFileStream.Write(bytval, 0, 2)
                        ps += 2
                    Else
                        bytval = System.BitConverter.GetBytes(Channel(b).m_bIsDVB_S2)
                        bFileStream.Write(bytval, 0, 1)
                        ps += 1
                        bytval = System.BitConverter.GetBytes(CType(Channel(b).m_FEC, Integer))
                        bFileStream.Write(bytval, 0, 1)
                        ps += 1
                    End If

                    ' The three device fields are written only for header versions above 113, and
                    ' each only if it still fits in m_StructSize. Traced for size 884 and version
                    ' 114: 863 + 4 = 867, + 1 = 868, + 8 = 876, and the last block adds 8 to reach
                    ' exactly 884, leaving no tail.
                    If Channel(b).m_StructSize >= (ps + 4) And CType(Header.m_Version, Integer) > 113 Then
                        bytval = System.BitConverter.GetBytes(Channel(b).m_DeviceID_m_SubID)
                        bFileStream.Write(bytval, 0, 4)
                        ps += 4
                    End If

                    If Channel(b).m_StructSize >= (ps + 1) And CType(Header.m_Version, Integer) > 113 Then
                        bytval = System.BitConverter.GetBytes(Channel(b).m_DeviceID_m_Type)
                        bFileStream.Write(bytval, 0, 1)
                        ps += 1
                    End If

                    If Channel(b).m_StructSize >= (ps + 8) And CType(Header.m_Version, Integer) > 113 Then
                        nullarray = New Byte(127) {}
                        ' In Visual Basic a string compared with Nothing is also equal when it is
                        ' empty, so an empty DllID is padded too. Len of Nothing is 0, which gives
                        ' 16 NUL characters. Only the first 8 encoded bytes are written.
                        If Channel(b).m_DeviceID_m_DllID = Nothing Then
                            Channel(b).m_DeviceID_m_DllID &= New String(Chr(0), 16 - Len(Channel(b).m_DeviceID_m_DllID))
                        End If
                        nullarray = Me.UnicodeLib.GetBytes(Channel(b).m_DeviceID_m_DllID)
                        bFileStream.Write(nullarray, 0, 8)
                        ps += 8
                    End If

                    ' This block is 8 bytes: DVB-S2 flag, FEC, four one-byte multicast groups and
                    ' a 2-byte port.
                    If Channel(b).m_StructSize >= 884 Then
                        bytval = System.BitConverter.GetBytes(Channel(b).m_bIsDVB_S2)       'new DVB-S2 flag
                        bFileStream.Write(bytval, 0, 1)
                        ps += 1
                        bytval = System.BitConverter.GetBytes(CType(Channel(b).m_FEC, Integer))
                        bFileStream.Write(bytval, 0, 1)
                        ps += 1
                        bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_MulticastGroup1, Short))        'new multicast group 1
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1
                        bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_MulticastGroup2, Short))        'new multicast group 2
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1
                        bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_MulticastGroup3, Short))        'new multicast group 3
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1
                        bytval16 = System.BitConverter.GetBytes(CType(Channel(b).m_MulticastGroup4, Short))        'new multicast group 4
                        bFileStream.Write(bytval16, 0, 1)
                        ps += 1

                        bytval16 = System.BitConverter.GetBytes(Channel(b).m_Port)                      'new socket port
                        bFileStream.Write(bytval16, 0, 2)
                        ps += 2
                    End If

                    ' Any room left up to m_StructSize is filled from m_Prog, starting at index 0.
                    ' When reading or writing a byte raises an error, a zero byte goes in its
                    ' place, so the record still ends exactly at m_StructSize. Example: size 884
                    ' with version 113 gives ps = 871 here, so 13 bytes come from m_Prog(0) to
                    ' m_Prog(12).
                    If Channel(b).m_StructSize > ps Then
                        For C = 1 To Channel(b).m_StructSize - ps
                            On Error Resume Next
                            bFileStream.WriteByte(Channel(b).m_Prog(C - 1))
                            If Err.Number > 0 Then
                                Err.Clear()
                                bFileStream.WriteByte(0)
                            End If
                            On Error GoTo 0
                        Next
                    End If

                    ' Labels are updated every 100 records and at the last one, not after every
                    ' record.
                    If b Mod 100 = 0 Or b = CType(Header.m_ItemCount, Integer) Then
                        Me.lbl_Items.Text = b
                        Me.l_fileposition.Text = "/ " & CType(bFileStream.Position, String)
                        Me.l_fileposition.Refresh()
                        Me.lbl_Items.Refresh()
                    End If

                Next
                ' After the For loop, b is one past m_ItemCount, so b - 1 is the number written
                ' and Channel(b - 1) is the last record.
                Me.lbl_Items.Text = (b - 1)
                Me.l_fileposition.Text = "/ " & CType(bFileStream.Position, String)
                Me.l_structure.Text = (Channel(b - 1).m_StructSize.ToString)
                Me.lbl_Items.Refresh()
                Me.l_fileposition.Refresh()
                Me.l_structure.Refresh()
                bFileStream.Close()

            Case "xml"

                ' A StreamWriter built on a stream alone writes UTF-8 without a byte order mark,
                ' which agrees with the declaration written below.
                StreamWriter1 = New StreamWriter(bFileStream)

                Dim minlnb As Integer, minSatPosition As Integer, tmppos As Integer
                Dim minFreq As Integer, freqInt As Integer
                Dim isOneFind As Boolean
                Dim lastlnb As Integer = 999999999, ActualChannel As Integer, SID As String
                Dim nextSatellite As String, nextServicetype As String, isSatelite As Boolean

                ' k is both the number of records still to write and the top index of
                ' chanSortCopy.
                k = CType(Header.m_ItemCount, Integer)
                StreamWriter1.Write(str)
                str = "<?xml version=""1.0"" encoding=""UTF-8""?>" & Chr(10)
                StreamWriter1.Write(str)
                StreamWriter1.Write("<zapit>" & Chr(10))

                ' The sort works on a copy of Channel(0..k), so removing written records shrinks
                ' the copy, not Channel.
                Dim chanSortCopy() As TChannelInfoStruct
                ReDim chanSortCopy(k)
                Array.Copy(Channel, chanSortCopy, k + 1)
                ' Selection sort: each pass scans indices 1 to k for the smallest record, writes
                ' it and removes it, so n records take about n squared over two comparisons.
                Do While k > 0
                    minlnb = 999999999
                    minFreq = 999999999
                    minSatPosition = 999999999
                    For b = 1 To k
                        LNBInt = CType(chanSortCopy(b).m_ID.m_LNB, Integer)
                        freq = chanSortCopy(b).m_ID.m_Freq
                        freqInt = CType((freq).ToString, Integer)
                        tmppos = CType(chanSortCopy(b).m_ID.m_SatPosition, Integer)
                        m = CType(chanSortCopy(b).m_ID.m_SID, Integer)

                        ' The pick is the smallest record by LNB, then satellite position, then
                        ' frequency. Of records equal in all three, the first one found is kept.
                        If (LNBInt < minlnb) Or (LNBInt = minlnb And (tmppos < minSatPosition Or (tmppos = minSatPosition And freqInt < minFreq))) Then
                            minlnb = LNBInt
                            minSatPosition = tmppos
                            minFreq = freqInt
                            ActualChannel = b
                            isOneFind = True
                        End If
                    Next

                    If isOneFind Then
                        If btxtSavechannel Then
                            str = vbTab & vbTab & vbTab & "</channel>" & Chr(10)
                            StreamWriter1.Write(str)
                        End If

                        ' A record joins the open transponder only when all six key values match
                        ' the last transponder opened: TID and NID as four lowercase hex digits,
                        ' frequency, symbol rate, FEC and polarization. The next* strings start as
                        ' Nothing, which equals none of these formatted values, so the first
                        ' record always opens a transponder.
                        If nextTsid = chanSortCopy(ActualChannel).m_ID.m_TID.ToString("x4") And nextNid = chanSortCopy(ActualChannel).m_ID.m_NID.ToString("x4") And nextFreq = chanSortCopy(ActualChannel).m_ID.m_Freq.ToString And nextSrate = chanSortCopy(ActualChannel).m_SybleRate.ToString And nextFec = CType(chanSortCopy(ActualChannel).m_FEC, Short).ToString And nextPolar = CType(chanSortCopy(ActualChannel).m_Polar, Integer).ToString Then
                            ' service_id is written as four lowercase hex digits and service_type
                            ' as two. The name is the caption with NUL characters removed, passed
                            ' through Str2Neutrino.
                            SID = chanSortCopy(ActualChannel).m_ID.m_SID.ToString("x4")
                            ServiceLabel = Replace(chanSortCopy(ActualChannel).m_Caption, Chr(0), "")
                            ServiceLabel = Str2Neutrino(ServiceLabel)
                            actionValue = CType(chanSortCopy(ActualChannel).m_Action, Short)
                            ' The action attribute is added only for a positive m_Action. Its
                            ' value is the lowercased text of the action.
                            If actionValue > 0 Then
                                actionAttribute = " action=""" & LCase(chanSortCopy(ActualChannel).m_Action.ToString) & """"
                            Else
                                actionAttribute = ""
                            End If
                            service_typeValue = CType(chanSortCopy(ActualChannel).m_Service_Type, Integer)
                            nextServicetype = service_typeValue.ToString("x2")
                            str = vbTab & vbTab & vbTab & "<channel service_id=""" & SID & """" & actionAttribute & " name=""" & ServiceLabel & """" & " service_type=""" & nextServicetype & """" & "/>" & Chr(10)
                            StreamWriter1.Write(str)
                        Else
                            If btxtSavesat Then
                                str = vbTab & vbTab & "</transponder>" & Chr(10)
                                StreamWriter1.Write(str)
                            End If

                            ' A new sat element starts only when the LNB changes. lastlnb starts
                            ' at 999999999, so the first record opens one unless its LNB equals
                            ' that value. Records come out sorted by LNB first, so each LNB gets a
                            ' single sat element.
                            If minlnb <> lastlnb Then

                                If isSatelite Then
                                    StreamWriter1.Write(vbTab & "</sat>" & Chr(10))
                                End If

                                lastlnb = CType(chanSortCopy(ActualChannel).m_ID.m_LNB, Integer)

                                ' Without a network name, the satellite is named from its position
                                ' in tenths of a degree: a position of 192 gives "Satelite 19.2
                                ' °", with the current culture's decimal separator.
                                If Len(Replace(chanSortCopy(ActualChannel).m_NetworkName, Chr(0), "")) = 0 Then
                                    Dim SatPos As Double = CType(chanSortCopy(ActualChannel).m_ID.m_SatPosition, Short) / 10
                                    nextSatellite = "Satelite " & SatPos.ToString & " °"
                                Else
                                    nextSatellite = Str2Neutrino(Replace(chanSortCopy(ActualChannel).m_NetworkName.ToString, Chr(0), ""))
                                End If

                                str = vbTab & "<sat " & "name=""" & nextSatellite & """" & " diseqc=" & """" & lastlnb & """" & ">" & Chr(10)
                                StreamWriter1.Write(str)
                                isSatelite = True
                            End If

                            nextTsid = chanSortCopy(ActualChannel).m_ID.m_TID.ToString("x4")
                            nextNid = chanSortCopy(ActualChannel).m_ID.m_NID.ToString("x4")
                            nextFreq = chanSortCopy(ActualChannel).m_ID.m_Freq.ToString
                            nextSrate = chanSortCopy(ActualChannel).m_SybleRate.ToString
                            nextFec = CType(chanSortCopy(ActualChannel).m_FEC, Short).ToString
                            nextPolar = CType(chanSortCopy(ActualChannel).m_Polar, Integer).ToString

                            ' Inversion is always written as 2; the other attributes come from the
                            ' key values just stored.
                            str = vbTab & vbTab & "<transponder id=" & """" & nextTsid & """" + " onid=" & """" & nextNid & """" & " frequency=" & """" & nextFreq & """" & " inversion=" & """" & "2" & """" & " symbol_rate=" & """" & nextSrate & """" & " fec_inner=" & """" & nextFec & """" & " polarization=" & """" & nextPolar & """" & ">" & Chr(10)
                            StreamWriter1.Write(str)
                            btxtSavesat = True

                            ' The channel element is built the same way as in the matching branch
                            ' above.
                            SID = chanSortCopy(ActualChannel).m_ID.m_SID.ToString("x4")
                            ServiceLabel = Replace(chanSortCopy(ActualChannel).m_Caption, Chr(0), "")
                            ServiceLabel = Str2Neutrino(ServiceLabel)
                            actionValue = CType(chanSortCopy(ActualChannel).m_Action, Short)
                            If actionValue > 0 Then
                                actionAttribute = " action=""" & LCase(chanSortCopy(ActualChannel).m_Action.ToString) & """"
                            Else
                                actionAttribute = ""
                            End If
                            service_typeValue = CType(chanSortCopy(ActualChannel).m_Service_Type, Integer)
                            nextServicetype = service_typeValue.ToString("x2")
                            str = vbTab & vbTab & vbTab & "<channel service_id=""" & SID & """" & actionAttribute & " name=""" & ServiceLabel & """" & " service_type=""" & nextServicetype & """" & "/>" & Chr(10)
                            StreamWriter1.Write(str)
                        End If

                        ' Removal example: with k = 5 and ActualChannel = 2, k drops to 4, indices
                        ' 3 to 5 move down to 2 to 4, and ReDim Preserve drops index 5. Array.Copy
                        ' handles overlapping ranges within one array correctly.
                        k -= 1
                        isOneFind = False
                        Array.Copy(chanSortCopy, ActualChannel + 1, chanSortCopy, ActualChannel, k + 1 - ActualChannel)
                        ReDim Preserve chanSortCopy(k)
                    End If

                    ' The label shows how many records have been written. It is refreshed whenever
                    ' the remaining count is a multiple of 500, including 0.
                    If k Mod 500 = 0 Then
                        Me.lbl_Items.Text = CType(Header.m_ItemCount, Integer) - k
                        Me.lbl_Items.Refresh()
                    End If
                Loop
                ' Elements still open after the last record are closed before the root element.
                If btxtSavesat Then StreamWriter1.Write(vbTab & vbTab & "</transponder>" & Chr(10))
                If isSatelite Then StreamWriter1.Write(vbTab & "</sat>" & Chr(10))
                StreamWriter1.Write("</zapit>" & Chr(10))
                ' Closing the writer flushes its buffered text to the stream; without this the end
                ' of the document could be lost.
                StreamWriter1.Close()
                bFileStream.Close()

            Case "txt"
                ' The stream opened above is closed before the path is passed on, so the export
                ' starts with the file already created empty and not held open here.
                bFileStream.Close()
                CommandExportChannelList(Me.t_FileName.Text)

        End Select

        ' Whatever the format, the labels end up showing the header values, with the ID now in
        ' decimal, and the struct size of Channel(1).
        Me.l_ID.Text = "ID:" & Header.m_ID.ToString
        Me.l_structure.Text = (Channel(1).m_StructSize.ToString)
        Me.l_Version.Text = (Header.m_Version.ToString)
        Me.l_headersize.Text = (Header.m_HeaderSize.ToString)
        Me.l_ID.Refresh()
        Me.l_structure.Refresh()
        Me.l_Version.Refresh()
        Me.l_headersize.Refresh()

    End Sub

End Class
