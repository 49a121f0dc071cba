' Saves the in-memory channel tree (HeaderTree plus the ChannelTree folders and their channel
' entries) to the path in t_FileName_channeltree, choosing the format from the file extension. For
' .tree it writes a fixed-layout binary header zero-padded to m_HeaderSize, then one record per
' folder sized by m_StructSize, with each channel given an equal slot inside it. Fields introduced
' with version 106 are written only when the version and the remaining space allow. For .xml it
' writes a bouquet/channel document through a StreamWriter on the same stream, and for .txt it
' hands the path to CommandExportChannelListTree. Afterwards the status labels are refreshed from
' the header, so HeaderTree and ChannelTree must be filled before the call.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.ControlChars


Partial Public Class form_progedit
	Inherits System.Windows.Forms.Form
#Region "Type declarations"


#End Region

#Region "Global Variables"
#End Region

#Region "Save files"


    Public Sub SaveChannelTree()
        '/* saveing ChannelTree file */
        Dim count, count_byte As Integer
        ' Per-channel slot size of the current folder; it is only reassigned when a folder has
        ' channels and room beyond its fixed 136 bytes.
        Dim i As Integer
        ' Reassigned by each BitConverter call; only the leading bytes a field needs are written,
        ' in machine byte order (little-endian on usual hardware).
        Dim to_w(3) As Byte
        Dim fs As FileStream
        Dim counter As Integer
        Dim bytes(127) As Byte
        Dim typeTree As String

        'typ der aktuellen Datei checken
        If InStr(LCase(Strings.Right(t_FileName_channeltree.Text, 5)), ".tree") Then
            ' Only the last characters of the name decide the format, case-insensitively, so
            ' "List.TREE" selects the binary writer.
            typeTree = "tree"
        ElseIf InStr(LCase(Strings.Right(t_FileName_channeltree.Text, 4)), ".xml") Then
            typeTree = "xml"
        ElseIf InStr(LCase(Strings.Right(t_FileName_channeltree.Text, 4)), ".txt") Then
            typeTree = "txt"
        Else
            ' Any other extension, including a name without one, stops here before the file is
            ' opened, so an existing file of that name is left untouched.
            MsgBox("File >" & t_FileName_channeltree.Text & "< not supported !")
            Call stat_bad()
            Exit Sub
        End If


        ' FileMode.Create truncates an existing file before any format branch runs, so the old
        ' contents are gone even if a later step fails; the file is closed then too.
        fs = New FileStream(t_FileName_channeltree.Text, System.IO.FileMode.Create)
        ' The Finally closes the stream even when a write throws, but the truncated, partly
        ' written file stays on disk.
        Try

        Select Case typeTree
            Case "tree"
                '######################### tree
                Dim ID As Long
                Dim count_channel As Integer
                ID = Convert.ToInt64(HeaderTree.m_ID)
                l_ID_Tree.Text = "ID:" & Hex(ID)
                ' The label turns green only when the ID equals the fixed expected value; the file
                ' is written either way.
                If ID <> &H42DFBC3A Then l_ID_Tree.ForeColor = Color.Red Else l_ID_Tree.ForeColor = Color.Green
                l_Version_Tree.Text = (HeaderTree.m_Version).ToString

                'filesize
                For counter = 1 To ChannelTree(count).m_ChannelsCount
                    HeaderTree.m_FileLength = Convert.ToUInt32(Convert.ToInt16(HeaderTree.m_HeaderSize) + ChannelTree(1).m_StructSizePerFolder + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(counter).m_ChannelsCount))
                Next




                ' Header starts with five 4-byte values: ID, version, header size, file length and
                ' item count.
                to_w = BitConverter.GetBytes(HeaderTree.m_ID)
                fs.Write(to_w, 0, 4)
                to_w = BitConverter.GetBytes(HeaderTree.m_Version)
                fs.Write(to_w, 0, 4)
                to_w = BitConverter.GetBytes(HeaderTree.m_HeaderSize)
                fs.Write(to_w, 0, 4)
                l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString

                ' The stored length comes from channeltree_FileLength_calc(0), evaluated just
                ' before it is written.
                HeaderTree.m_FileLength = Convert.ToUInt32(channeltree_FileLength_calc(0))
                to_w = BitConverter.GetBytes(HeaderTree.m_FileLength)
                fs.Write(to_w, 0, 4)

                to_w = BitConverter.GetBytes(HeaderTree.m_ItemCount)
                fs.Write(to_w, 0, 4)
                ' The first byte of the flag is written, then three zero bytes fill out a 4-byte
                ' field; the channel-type and show/local-number flags below use the same pattern.
                to_w = BitConverter.GetBytes(HeaderTree.m_bRequestForDelete)
                fs.Write(to_w, 0, 1)
                fs.WriteByte(0)
                fs.WriteByte(0)
                fs.WriteByte(0)
                to_w = BitConverter.GetBytes(CInt(HeaderTree.m_Type))
                fs.Write(to_w, 0, 4)
                ' Three channel-type entries, indices 0 to 2, take 12 bytes.
                count = 0
                Do
                    to_w = BitConverter.GetBytes(HeaderTree.m_ChannelTypes(count))
                    fs.Write(to_w, 0, 1)
                    fs.WriteByte(0)
                    fs.WriteByte(0)
                    fs.WriteByte(0)
                    count = count + 1
                Loop Until count > 2

                ' The first 128 bytes of UnicodeLib's encoding of the caption form the header
                ' caption field.
                bytes = Me.UnicodeLib.GetBytes(HeaderTree.m_Caption)
                fs.Write(bytes, 0, 128)

                ' Indices 1 to 500 are written (index 0 is not), 4 bytes each, 2000 bytes in all.
                For count = 1 To 500
                    to_w = BitConverter.GetBytes(HeaderTree.m_SatPosition(count))
                    fs.Write(to_w, 0, 4)
                Next

                to_w = BitConverter.GetBytes((HeaderTree.m_SatPositionCount))
                fs.Write(to_w, 0, 4)
                to_w = BitConverter.GetBytes(CInt(HeaderTree.m_SortType))
                fs.Write(to_w, 0, 4)
                to_w = BitConverter.GetBytes(CInt(HeaderTree.m_GroupType))
                fs.Write(to_w, 0, 4)

                to_w = BitConverter.GetBytes(HeaderTree.m_bShowNumber)
                fs.Write(to_w, 0, 1)
                fs.WriteByte(0)
                fs.WriteByte(0)
                fs.WriteByte(0)

                to_w = BitConverter.GetBytes(HeaderTree.m_bLocalNumber)
                fs.Write(to_w, 0, 1)
                fs.WriteByte(0)
                fs.WriteByte(0)
                fs.WriteByte(0)


                '*** from version 106 on
                If ((Convert.ToInt32(fs.Position) + 2 <= Convert.ToInt32(HeaderTree.m_HeaderSize)) And (Convert.ToInt32(HeaderTree.m_Version) > 105)) Then


                    ' The fixed fields end at offset 2188: 20 for the five counts, 8 for the
                    ' delete flag and type, 12 for channel types, 128 caption, 2000 sat positions,
                    ' 12 for count, sort and group, 8 for the two flags. The filter list follows
                    ' only if 2 more bytes fit under m_HeaderSize and the version is above 105.
                    to_w = BitConverter.GetBytes(HeaderTree.m_FilterItemCount)
                    fs.Write(to_w, 0, 2)
                    ' Resizing to the count makes indices 1 to m_FilterItemCount valid; existing
                    ' entries are kept and new ones start at default values.
                    ReDim Preserve HeaderTree.FilterItemList(Convert.ToInt16(HeaderTree.m_FilterItemCount))
                    For count = 1 To Convert.ToInt16(HeaderTree.m_FilterItemCount)

                        ' Each field is checked separately against m_HeaderSize, so a small header
                        ' cuts the list mid-entry instead of running into folder data; a later,
                        ' smaller field can still be written after a larger one was skipped.
                        If Convert.ToInt32(fs.Position) + 2 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            to_w = BitConverter.GetBytes(HeaderTree.FilterItemList(count).m_Position)
                            fs.Write(to_w, 0, 2)
                        End If
                        If Convert.ToInt32(fs.Position) + 1 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            to_w = BitConverter.GetBytes(HeaderTree.FilterItemList(count).m_Lnb)
                            fs.Write(to_w, 0, 1)
                        End If
                        If Convert.ToInt32(fs.Position) + 4 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            to_w = BitConverter.GetBytes(HeaderTree.FilterItemList(count).m_DeviceID_m_SubID)
                            fs.Write(to_w, 0, 4)
                        End If
                        If Convert.ToInt32(fs.Position) + 1 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            to_w = BitConverter.GetBytes(HeaderTree.FilterItemList(count).m_DeviceID_m_Type)
                            fs.Write(to_w, 0, 1)
                        End If

                        If Convert.ToInt32(fs.Position) + 8 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            ' In VB an empty string also equals Nothing, so both give eight zero
                            ' bytes; otherwise the first 8 bytes of the encoded ID are written.
                            If HeaderTree.FilterItemList(count).m_DeviceID_m_DllID = Nothing Then
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                            Else
                                bytes = New Byte(127) {}
                                If HeaderTree.FilterItemList(count).m_DeviceID_m_DllID = Nothing Then HeaderTree.FilterItemList(count).m_DeviceID_m_DllID = HeaderTree.FilterItemList(count).m_DeviceID_m_DllID & New String(ControlChars.NullChar, 16 - Len(HeaderTree.FilterItemList(count).m_DeviceID_m_DllID))
                                bytes = Me.UnicodeLib.GetBytes((HeaderTree.FilterItemList(count).m_DeviceID_m_DllID))
                                fs.Write(bytes, 0, 8)
                            End If
                        End If

                    Next

                End If
                ' Zero-fills up to m_HeaderSize, for example 112 bytes from position 2188 with a
                ' 2300-byte header. If the position is already past the header size, nothing is
                ' added.
                While (Convert.ToInt32(fs.Position) < (Convert.ToInt32(HeaderTree.m_HeaderSize)))
                    fs.WriteByte(0)
                End While


                ' Folders are numbered 1 to m_ItemCount; with no items only the header is written.
                If Convert.ToInt32(HeaderTree.m_ItemCount) > 0 Then
                    For count = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                        ' count_byte counts the bytes written for this folder, starting with the
                        ' 4-byte size field; 4 + 128 caption + 4 count gives 136 before the
                        ' channels.
                        count_byte = 0
                        count_byte = count_byte + 4
                        ' Example: 136 per folder, 40 per channel and 3 channels give a 256-byte
                        ' record.
                        ChannelTree(count).m_StructSize = Int(ChannelTree(count).m_StructSizePerFolder) + (Int(ChannelTree(count).m_StructSizePerChannel) * ChannelTree(count).m_ChannelsCount)
                        to_w = BitConverter.GetBytes(ChannelTree(count).m_StructSize)
                        fs.Write(to_w, 0, 4)
                        count_byte = count_byte + 128
                        ' NUL padding to 64 characters precedes taking 128 bytes; a caption longer
                        ' than 64 characters makes the pad count negative, which String's
                        ' constructor rejects with an exception.
                        ChannelTree(count).m_Caption = ChannelTree(count).m_Caption & New String(ControlChars.NullChar, 64 - Len(ChannelTree(count).m_Caption))
                        bytes = UnicodeLib.GetBytes((ChannelTree(count).m_Caption))
                        fs.Write(bytes, 0, 128)
                        count_byte = count_byte + 4
                        to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsCount)
                        fs.Write(to_w, 0, 4)


                        ' True And an Integer is nonzero whenever the count is nonzero, so folders
                        ' without channels skip the division.
                        If (((ChannelTree(count).m_StructSize - count_byte) > 0) And ChannelTree(count).m_ChannelsCount) Then
                            ' VB "/" divides as floating point and the Integer assignment rounds.
                            ' (256 - 136) / 3 gives 40, while 100 / 3 gives 33.
                            i = ((ChannelTree(count).m_StructSize - count_byte) / ChannelTree(count).m_ChannelsCount)
                        End If
                        For counter = 1 To ChannelTree(count).m_ChannelsCount
                            ' count_channel counts bytes inside the current channel's slot of size
                            ' i.
                            count_channel = 0
                            count_byte = count_byte + 2
                            count_channel = count_channel + 2
                            ' Every channel has a 16-byte base: TID, SID, sat position, LNB, NID
                            ' and PCR at 2 bytes each, then a 4-byte frequency.
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_TID)
                            fs.Write(to_w, 0, 2)
                            count_byte = count_byte + 2
                            count_channel = count_channel + 2
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_SID)
                            fs.Write(to_w, 0, 2)
                            count_byte = count_byte + 2
                            count_channel = count_channel + 2
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_SatPosition)
                            fs.Write(to_w, 0, 2)
                            count_byte = count_byte + 2
                            count_channel = count_channel + 2
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_LNB)
                            fs.Write(to_w, 0, 2)
                            count_byte = count_byte + 2
                            count_channel = count_channel + 2
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_NID)
                            fs.Write(to_w, 0, 2)
                            ' Up to version 105, two zero bytes take PCR's place, so the base
                            ' stays 16 bytes.
                            If (Convert.ToInt32(HeaderTree.m_Version) > 105) Then
                                count_byte = count_byte + 2
                                count_channel = count_channel + 2
                                to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_PCR)
                                fs.Write(to_w, 0, 2)
                            Else
                                count_byte = count_byte + 2
                                count_channel = count_channel + 2
                                fs.WriteByte(0)
                                fs.WriteByte(0)
                            End If
                            count_byte = count_byte + 4
                            count_channel = count_channel + 4
                            to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_Freq)
                            fs.Write(to_w, 0, 4)

                            '*** from version 106 on ***
                            If ((count_channel + 4 <= i) And (Convert.ToInt32(HeaderTree.m_Version) > 105)) Then

                                ' Each version-106 field is written only if it still fits in slot
                                ' i. With a 40-byte slot, SubID brings the channel to 20 bytes,
                                ' Type to 21, DllID to 29 and the multicast groups to 33.
                                count_byte = count_byte + 4
                                count_channel = count_channel + 4
                                to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_DeviceID_m_SubID) '///sub
                                fs.Write(to_w, 0, 4)
                            End If
                            If ((count_channel + 1 <= i) And (Convert.ToInt32(HeaderTree.m_Version) > 105)) Then
                                count_byte = count_byte + 1
                                count_channel = count_channel + 1
                                to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_DeviceID_m_Type) '///type
                                fs.Write(to_w, 0, 1)
                            End If
                            If ((count_channel + 8 <= i) And (Convert.ToInt32(HeaderTree.m_Version) > 105)) Then
                                count_byte = count_byte + 8
                                count_channel = count_channel + 8

                                ' An empty or Nothing DllID gives eight zero bytes; otherwise the
                                ' first 8 encoded bytes are written.
                                If ChannelTree(count).m_ChannelsInTree(counter).m_DeviceID_m_DllID = Nothing Then

                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)
                                    fs.WriteByte(0)

                                Else
                                    bytes = New Byte(127) {}
                                    bytes = UnicodeLib.GetBytes((ChannelTree(count).m_ChannelsInTree(counter).m_DeviceID_m_DllID))
                                    fs.Write(bytes, 0, 8)

                                End If

                            End If
                            to_w = New Byte(3) {}
                            If ((count_channel + 4 <= i) And (Convert.ToInt32(HeaderTree.m_Version) > 105)) Then
                                count_byte = count_byte + 4
                                count_channel = count_channel + 4
                                ' A numeric field compared with Nothing tests for zero, so zero
                                ' groups are written as a zero byte directly.
                                If ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup1 = Nothing Then
                                    fs.WriteByte(0)
                                Else
                                    ' Only the first byte of the value is kept, the low byte on a
                                    ' little-endian machine.
                                    to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup1)
                                    fs.Write(to_w, 0, 1)
                                End If
                                If ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup2 = Nothing Then
                                    fs.WriteByte(0)
                                Else
                                    to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup2)
                                    fs.Write(to_w, 0, 1)
                                End If
                                If ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup3 = Nothing Then
                                    fs.WriteByte(0)
                                Else
                                    to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup3)
                                    fs.Write(to_w, 0, 1)
                                End If
                                If ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup4 = Nothing Then
                                    fs.WriteByte(0)
                                Else
                                    to_w = BitConverter.GetBytes(ChannelTree(count).m_ChannelsInTree(counter).m_MulticastGroup4)
                                    fs.Write(to_w, 0, 1)
                                End If

                            End If

                            ' Pads the channel to its slot, for example 7 zero bytes after 33 with
                            ' i = 40; a slot smaller than the 16-byte base gets no padding.
                            While (count_channel < i)

                                count_byte = count_byte + 1
                                count_channel = count_channel + 1
                                fs.WriteByte(0)
                            End While

                        Next counter

                        ' Zero padding up to m_StructSize, where the rounded slot i leaves the folder
                        ' short of it.
                        While (count_byte < ChannelTree(count).m_StructSize)
                            ' One zero byte per pass, filling whatever the rounded slot size left
                            ' short of m_StructSize.
                            to_w = BitConverter.GetBytes(0)
                            fs.Write(to_w, 0, 1)
                            count_byte = count_byte + 1

                        End While
                        ' Shows the number of the folder just written and the stream position
                        ' after it.
                        lbl_Items_Tree.Text = count
                        l_fileposition_Tree.Text = "/ " & fs.Position

                    Next count
                    ' Only folder 1's per-folder and per-channel sizes are displayed.
                    l_structure_tree.Text = ChannelTree(1).m_StructSizePerFolder.ToString
                    l_structure_tree.Refresh()
                    l_structure_treeperchannel.Text = "/ " & ChannelTree(1).m_StructSizePerChannel.ToString
                    l_structure_treeperchannel.Refresh()
                Else
                    ' The header has already been written, so the file keeps just the header.
                    MsgBox("No items in file >" & t_FileName_channeltree.Text & "<")
                End If
                l_fileposition_Tree.Text = "/ " & fs.Position

                '*** close file ***
                fs.Close()

            Case "xml"
                Dim xml_line As String
                Dim xml_name As Object
                Dim sid, tid, nid As String
                Dim satposition As String
                Dim xml_writer As StreamWriter
                ' StreamWriter over a stream defaults to UTF-8 without a byte-order mark, matching
                ' the declaration written below.
                xml_writer = New StreamWriter(fs)


                '<?xml version="1.0" encoding="ISO-8859-1"?>
                '<zapit>
                '	<Bouquet hidden="0" locked="0" name="Muenchener Freiheit">
                '		<channel serviceID="000f" name="16-E2 6901.500 MHz (73)" tsid="0007" onid="0001" sat="16.0E"/>
                '	</Bouquet>
                '</zapit>
                xml_line = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?>" + vbLf
                ' Lines end with LF only.
                xml_writer.Write(xml_line)

                xml_writer.Write("<zapit>" + vbLf)

                For count = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                    ' An empty caption also equals Nothing here, giving an empty bouquet name.
                    If ChannelTree(count).m_Caption = Nothing Then
                        xml_name = ""
                    Else
                        ' Names pass through the t_treefolder text box and then Str2Neutrino
                        ' before going into the attribute; the box is cleared after writing.
                        t_treefolder.Text = ChannelTree(count).m_Caption
                        xml_name = t_treefolder.Text
                        xml_name = Str2Neutrino(xml_name)

                    End If

                    '###################################

                    xml_line = "	<Bouquet name=" & Chr(34) & xml_name & Chr(34) & " hidden=" & Chr(34) & "0" & Chr(34) & " locked=" & Chr(34) & "0" & Chr(34) & ">" & vbLf
                    ' The hidden and locked attributes are always "0".
                    xml_writer.Write(xml_line)

                    For counter = 1 To ChannelTree(count).m_ChannelsCount

                        ' Four-digit lowercase hex, so SID 15 becomes "000f" and TID 7 becomes
                        ' "0007".
                        sid = ChannelTree(count).m_ChannelsInTree(counter).m_SID.ToString("x4")
                        tid = ChannelTree(count).m_ChannelsInTree(counter).m_TID.ToString("x4")
                        nid = ChannelTree(count).m_ChannelsInTree(counter).m_NID.ToString("x4")
                        ' The sat attribute is the decimal integer of m_SatPosition, for example
                        ' "160", not a form such as "16.0E".
                        satposition = Convert.ToInt32(ChannelTree(count).m_ChannelsInTree(counter).m_SatPosition)

                        t_treefolder.Text = ChannelTree(count).m_ChannelsInTree(counter).m_ChannelNameInTree
                        xml_name = t_treefolder.Text
                        xml_name = Str2Neutrino(xml_name)

                        xml_line = "		<channel serviceID=" & Chr(34) & sid & Chr(34) & " name=" & Chr(34) & xml_name & Chr(34) & " tsid=" & Chr(34) & tid & Chr(34) & " onid=" & Chr(34) & nid & Chr(34) & " sat=" & Chr(34) & satposition & Chr(34) & "/>" & vbLf
                        xml_writer.Write(xml_line)
                    Next

                    xml_line = "	</Bouquet>" + vbLf
                    xml_writer.Write(xml_line)
                Next


                xml_writer.Write("</zapit>" + vbLf)

                ' Closing the writer flushes its buffered text and closes fs as well.
                xml_writer.Close()
                fs.Close()
                t_treefolder.Text = ""

            Case "txt"
                ' The stream is closed first, so CommandExportChannelListTree can open the same
                ' path, which FileMode.Create has already emptied.
                fs.Close()
                CommandExportChannelListTree(t_FileName_channeltree.Text)
        End Select
        Finally
            fs.Close()
        End Try

        ' This runs after every format; folder 1's sizes are shown when the tree has a folder. The
        ' ID shown here is the tree ID in decimal, not in hex as shown earlier.
        l_ID_Tree.Text = "ID:" & HeaderTree.m_ID.ToString
        ' Folder 1 is read only when the tree has at least one folder.
        If HeaderTree.m_ItemCount > 0 Then
            l_structure_tree.Text = ChannelTree(1).m_StructSizePerFolder.ToString
            l_structure_treeperchannel.Text = "/ " & ChannelTree(1).m_StructSizePerChannel.ToString
        End If
        l_Version_Tree.Text = (HeaderTree.m_Version).ToString
        l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString
        lbl_Items_Tree.Text = HeaderTree.m_ItemCount.ToString

        l_ID_Tree.Refresh()
        l_structure_tree.Refresh()
        l_structure_treeperchannel.Refresh()
        l_Version_Tree.Refresh()
        l_headersize_tree.Refresh()
        l_fileposition_Tree.Refresh()
        lbl_Items_Tree.Refresh()
    End Sub
#End Region

End Class
