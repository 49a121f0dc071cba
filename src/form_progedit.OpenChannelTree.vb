' Loads a channel tree for editing into HeaderTree and the ChannelTree array, from either a binary
' .tree file or a line-based .xml bouquet file, chosen by the extension of the name in
' t_FileName_channeltree. The binary path reads a fixed header and optional filter items, skips to
' m_HeaderSize, then reads each folder record and the channel records inside it, sized from the
' folder's m_StructSize. The xml path sets default header values and builds one folder per bouquet
' line and one channel per channel line inside it. The form fields
' empty_m_StructSize_TreePerFolder and empty_m_StructSize_TreePerChannel carry record sizes from
' one folder to the next and into the xml defaults. Both paths end by showing the ID, version,
' header size, item count and folder 1's sizes on the form labels; a rejected file returns False,
' and a loaded one returns True, even one with no items.
Imports System.Runtime.InteropServices.Marshal

Partial Public Class form_progedit

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

#Region " channeltree "
    ''' <summary>
    ''' Returns False when the file type is unsupported, the file can't be opened, or a size check
    ''' fails. Only the extension test and the open are inside the Try, so exceptions raised while
    ''' reading reach the caller.
    ''' </summary>
    Public Function OpenChannelTree() As Boolean

        Dim i As Integer
        Dim j As Integer
        Dim s As Integer

        ' Four-byte scratch buffer reused for the fixed-width fields; the one-byte reads below
        ' recreate it first, so that the two-byte conversion sees only the new byte.
        Dim buffer4 As Byte() = New Byte(3) {}
        Dim filetype As String
        Dim szZeichen As String
        Dim tree_file As System.IO.FileStream


        Try
            ' The extension test lowercases the last five characters, so "List.TREE" is taken as a
            ' tree file, and the last four characters are then checked for ".xml".
            If InStr(LCase(Mid(t_FileName_channeltree.Text, Len(t_FileName_channeltree.Text) - 4, 5)), ".tree") Then
                filetype = "tree"
            Else
                If InStr(LCase(Mid(t_FileName_channeltree.Text, Len(t_FileName_channeltree.Text) - 3, 4)), ".xml") Then
                    filetype = "xml"
                Else
                    MsgBox("File >" & t_FileName_channeltree.Text & "< not supported !")
                    stat_bad()
                    ' Exit Function here and in the Catch leaves the default result False.
                    Exit Function
                End If
            End If
            tree_file = New System.IO.FileStream(t_FileName_channeltree.Text, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            MsgBox("File reading error !" & Chr(10) & "Can it be that the file is corrupted ?")
            stat_bad()
            Exit Function
        End Try


        Select Case filetype

            Case "tree"
                'header
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_ID = BitConverter.ToUInt32(buffer4, 0)
                ' The value read must equal the same constant the xml path writes into m_ID; any
                ' other value rejects the file before anything else is read.
                If HeaderTree.m_ID <> 1121958970 Then
                    MsgBox("File has an error - Wrong or unknown header-ID in file!", 16)
                    tree_file.Close()
                    Return False
                End If
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_Version = BitConverter.ToUInt32(buffer4, 0)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_HeaderSize = BitConverter.ToUInt32(buffer4, 0)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_FileLength = BitConverter.ToUInt32(buffer4, 0)

                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_ItemCount = BitConverter.ToUInt32(buffer4, 0)

                tree_file.Read(buffer4, 0, 4)
                ' m_bRequestForDelete takes a 4-byte slot, but ToBoolean looks only at its first
                ' byte.
                HeaderTree.m_bRequestForDelete = BitConverter.ToBoolean(buffer4, 0)

                Dim tmp_buf() As Byte = New Byte(127) {}

                tree_file.Read(tmp_buf, 0, 4)
                ' m_Type also takes 4 bytes, of which only the first two are converted.
                HeaderTree.m_Type = CType(BitConverter.ToInt16(tmp_buf, 0), LIST_TYPE)

                ReDim HeaderTree.m_ChannelTypes(2)
                ' Each of the three channel-type flags takes 4 bytes: a one-byte Boolean followed
                ' by three bytes that are read and dropped.
                For s = 0 To 2
                    tree_file.Read(buffer4, 0, 1)
                    HeaderTree.m_ChannelTypes(s) = BitConverter.ToBoolean(buffer4, 0)
                    tree_file.Read(buffer4, 0, 1) : tree_file.Read(buffer4, 0, 1) : tree_file.Read(buffer4, 0, 1)
                Next
                tmp_buf = New Byte(127) {}
                tree_file.Read(tmp_buf, 0, 128)
                HeaderTree.m_Caption = UnicodeLib.GetString(tmp_buf)
                l_caption_Tree.Text = HeaderTree.m_Caption

                szZeichen = l_caption_Tree.Text
                ' Captions shorter than five characters get five NUL characters in front, so the
                ' Mid calls below never start before position 1. For example, "TV" becomes 5 NULs
                ' plus "TV", so m_Caption_Last4 is NUL, NUL, "TV".
                If Len(szZeichen) < 5 Then szZeichen = New String(Chr(0), 5) & szZeichen

                ' Both tail fields are padded with NULs to 64 characters: 4 + 60 and 5 + 59.
                HeaderTree.m_Caption_Last4 = Mid(szZeichen, 1 + Len(szZeichen) - 4, 4) & New String(Chr(0), 60)
                HeaderTree.m_Caption_Last5 = Mid(szZeichen, 1 + Len(szZeichen) - 5, 5) & New String(Chr(0), 59)

                ' Slots 1 to 500 are filled and slot 0 stays unused. Each position takes 4 bytes,
                ' of which only the low two are kept.
                ReDim HeaderTree.m_SatPosition(500)
                For s = 1 To 500
                    tree_file.Read(buffer4, 0, 4)
                    HeaderTree.m_SatPosition(s) = BitConverter.ToInt16(buffer4, 0)
                Next

                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_SatPositionCount = BitConverter.ToInt32(buffer4, 0)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_SortType = CType(BitConverter.ToInt16(buffer4, 0), SORT_TYPE)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_GroupType = CType(BitConverter.ToInt16(buffer4, 0), GROUP_TYPE)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_bShowNumber = BitConverter.ToBoolean(buffer4, 0)
                tree_file.Read(buffer4, 0, 4)
                HeaderTree.m_bLocalNumber = BitConverter.ToBoolean(buffer4, 0)

                ' Default filter list, used when the header is from version 105 or earlier or has
                ' no room for the filter block.
                ReDim HeaderTree.FilterItemList(1)
                HeaderTree.m_FilterItemCount = 2
                HeaderTree.FilterItemList(1).m_Position = Convert.ToUInt16(0)
                HeaderTree.FilterItemList(1).m_Lnb = Convert.ToUInt16(0)
                HeaderTree.FilterItemList(1).m_DeviceID_m_SubID = Convert.ToUInt32(0)
                HeaderTree.FilterItemList(1).m_DeviceID_m_Type = Convert.ToUInt16(0)
                HeaderTree.FilterItemList(1).m_DeviceID_m_DllID = ""

                ' After the fixed header the position is 2188 bytes (7 four-byte fields, 12 for
                ' channel types, 128 caption, 2000 positions, 5 more four-byte fields). The filter
                ' block is read only for versions above 105 and only when its 2-byte count still
                ' fits before m_HeaderSize.
                If Convert.ToInt32(tree_file.Position) + 2 <= Convert.ToInt32(HeaderTree.m_HeaderSize) And Convert.ToInt32(HeaderTree.m_Version) > 105 Then
                    tree_file.Read(buffer4, 0, 2)
                    HeaderTree.m_FilterItemCount = BitConverter.ToInt16(buffer4, 0)
                    ' The ReDim without Preserve gives fresh zeroed items 1 to m_FilterItemCount,
                    ' so a field that doesn't fit before m_HeaderSize stays zero or empty.
                    ReDim HeaderTree.FilterItemList(Convert.ToInt16(HeaderTree.m_FilterItemCount))
                    ' A full filter item is 16 bytes (2 position, 1 LNB, 4 sub ID, 1 type, 8 DLL
                    ' ID). Each field is read only when it ends at or before m_HeaderSize.
                    For s = 1 To Convert.ToInt16(HeaderTree.m_FilterItemCount)
                        If Convert.ToInt32(tree_file.Position) + 2 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            tree_file.Read(buffer4, 0, 2)
                            HeaderTree.FilterItemList(s).m_Position = BitConverter.ToUInt16(buffer4, 0)
                        End If
                        If Convert.ToInt32(tree_file.Position) + 1 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            buffer4 = New Byte(3) {} : tree_file.Read(buffer4, 0, 1)
                            HeaderTree.FilterItemList(s).m_Lnb = BitConverter.ToUInt16(buffer4, 0)
                        End If
                        If Convert.ToInt32(tree_file.Position) + 4 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            tree_file.Read(buffer4, 0, 4)
                            HeaderTree.FilterItemList(s).m_DeviceID_m_SubID = BitConverter.ToUInt32(buffer4, 0)
                        End If
                        If Convert.ToInt32(tree_file.Position) + 1 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            buffer4 = New Byte(3) {} : tree_file.Read(buffer4, 0, 1)
                            HeaderTree.FilterItemList(s).m_DeviceID_m_Type = BitConverter.ToUInt16(buffer4, 0)
                        End If
                        If Convert.ToInt32(tree_file.Position) + 8 <= Convert.ToInt32(HeaderTree.m_HeaderSize) Then
                            tmp_buf = New Byte(127) {}
                            tree_file.Read(tmp_buf, 0, 8)
                            HeaderTree.FilterItemList(s).m_DeviceID_m_DllID = UnicodeLib.GetString(tmp_buf)
                        End If
                    Next
                End If
                ' The remaining header bytes are skipped, so the body always starts at
                ' m_HeaderSize, whatever this version's header holds. A file that ends before
                ' m_HeaderSize ends the skipping at its end.
                While Convert.ToInt32(tree_file.Position) < Convert.ToInt32(HeaderTree.m_HeaderSize)
                    ' Read returns 0 at end of file, which ends the skip instead of looping
                    ' forever.
                    If tree_file.Read(tmp_buf, 0, 1) = 0 Then Exit While
                End While

                'body
                If Convert.ToInt32(HeaderTree.m_ItemCount) > 0 Then

                    'hier dim nur für vorne: tmp ist erst mal der platz, der im file pro struct reserviert ist, 
                    '                                       m_StructSize gibt an, wieviel platz bei der aktuellen programlänge gebraucht wird
                    If Convert.ToInt64(HeaderTree.m_ItemCount) > tree_file.Length() - tree_file.Position Then
                        MsgBox("File has an error - Item count does not match file size!", 16)
                        tree_file.Close()
                        Return False
                    End If
                    ' Folders go in 1 to m_ItemCount, and element 0 stays unused.
                    ReDim ChannelTree(Convert.ToInt32(HeaderTree.m_ItemCount))
                    ' Until a channel record is read, the per-channel size is the one of the tree's
                    ' version: 16 for 105, 29 for 106, 33 from 107 on.
                    empty_m_StructSize_TreePerChannel = If(HeaderTree.m_Version > 106, 33, If(HeaderTree.m_Version > 105, 29, 16))
                    For i = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                        ' Stops at m_FileLength or at the end of the file. Folders not reached
                        ' keep a zero channel count and get their per-channel size in the loop
                        ' after this one.
                        If tree_file.Position > Convert.ToInt32(HeaderTree.m_FileLength) OrElse tree_file.Length() = tree_file.Position Then
                            Exit For
                        End If


                        'ChannelTree-header (4byte structsize, 128byte caption, 4byte channelscount)
                        Dim tmplength As Integer = 0
                        ' tmplength counts every byte read for this folder, header and channels
                        ' together, so it can be compared with m_StructSize after the channels.
                        tree_file.Read(buffer4, 0, 4)
                        tmplength = tmplength + 4
                        ChannelTree(i).m_StructSize = BitConverter.ToInt32(buffer4, 0)
                        tree_file.Read(tmp_buf, 0, 128)
                        tmplength = tmplength + 128
                        t_treefolder.Text = UnicodeLib.GetString(tmp_buf)

                        ChannelTree(i).m_Caption = t_treefolder.Text
                        buffer4 = New Byte(3) {}
                        tree_file.Read(buffer4, 0, 4)
                        tmplength = tmplength + 4
                        ChannelTree(i).m_ChannelsCount = BitConverter.ToInt32(buffer4, 0)
                        ' The folder header is 4 + 128 + 4 = 136 bytes.
                        ChannelTree(i).m_StructSizePerFolder = tmplength
                        'map tmp and ChannelTree to fix size per folder - must be the same for all spacer and channels...
                        empty_m_StructSize_TreePerFolder = Int(ChannelTree(1).m_StructSizePerFolder)

                        'now channellist on buttom
                        If Convert.ToInt64(ChannelTree(i).m_ChannelsCount) < 0 OrElse Convert.ToInt64(ChannelTree(i).m_ChannelsCount) > tree_file.Length() - tree_file.Position Then
                            MsgBox("File has an error - Channel count does not match file size!", 16)
                            tree_file.Close()
                            Return False
                        End If
                        ReDim ChannelTree(i).m_ChannelsInTree(ChannelTree(i).m_ChannelsCount)
                        ' Channels are read only when the folder has channels and m_StructSize
                        ' leaves room beyond the 136-byte header; otherwise the folder takes the
                        ' current default per-channel size.
                        If ChannelTree(i).m_ChannelsCount > 0 And ChannelTree(i).m_StructSize - tmplength > 0 Then
                            If tree_file.Length() = tree_file.Position Then
                                Exit For
                            End If
                            Dim channel_record_size As Integer
                            ' The room after the folder header is split evenly among the channels,
                            ' and the division is rounded to the nearest whole number. For
                            ' example, m_StructSize 235 with 3 channels gives (235 - 136) / 3 =
                            ' 33, while 236 gives 33.33, which becomes 33 and leaves 1 byte for
                            ' m_Prog.
                            channel_record_size = (ChannelTree(i).m_StructSize - tmplength) / ChannelTree(i).m_ChannelsCount

                            For j = 1 To ChannelTree(i).m_ChannelsCount

                                ' Reading stops once the position passes m_FileLength, and the
                                ' remaining channels of this folder keep default values.
                                If tree_file.Position > Convert.ToInt32(HeaderTree.m_FileLength) Then
                                    Exit For
                                End If

                                ' Each channel record starts with 16 fixed bytes (six 2-byte
                                ' fields and a 4-byte frequency). The optional fields after them
                                ' are read only while they fit in channel_record_size, so
                                ' records from older, shorter layouts leave those fields at their
                                ' defaults.
                                Dim k As Integer = 0
                                ' k counts the bytes of this one record and is checked against
                                ' channel_record_size; tmplength goes on counting for the whole
                                ' folder.
                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_TID = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_SID = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_SatPosition = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_LNB = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_NID = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 2)
                                tmplength = tmplength + 2 : k = k + 2
                                ChannelTree(i).m_ChannelsInTree(j).m_PCR = BitConverter.ToUInt16(buffer4, 0)

                                tree_file.Read(buffer4, 0, 4)
                                tmplength = tmplength + 4 : k = k + 4
                                ChannelTree(i).m_ChannelsInTree(j).m_Freq = BitConverter.ToInt32(buffer4, 0)

                                ' For a 29-byte record the fixed 16 bytes are followed by sub ID
                                ' (20), type (21) and DLL ID (29). The four multicast bytes would
                                ' need 30 to 33, so they are skipped; a 33-byte record reads all
                                ' of them.
                                If k + 4 <= channel_record_size Then
                                    tree_file.Read(buffer4, 0, 4)
                                    tmplength = tmplength + 4 : k = k + 4
                                    ChannelTree(i).m_ChannelsInTree(j).m_DeviceID_m_SubID = BitConverter.ToUInt32(buffer4, 0)
                                End If
                                If k + 1 <= channel_record_size Then
                                    buffer4 = New Byte(3) {} : tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                    ChannelTree(i).m_ChannelsInTree(j).m_DeviceID_m_Type = BitConverter.ToUInt16(buffer4, 0)
                                End If

                                If k + 8 <= channel_record_size Then
                                    tmp_buf = New Byte(127) {}
                                    tree_file.Read(tmp_buf, 0, 8)
                                    tmplength = tmplength + 8 : k = k + 8
                                    ChannelTree(i).m_ChannelsInTree(j).m_DeviceID_m_DllID = UnicodeLib.GetString(tmp_buf)
                                End If

                                If k + 1 <= channel_record_size Then
                                    tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                    ChannelTree(i).m_ChannelsInTree(j).m_MulticastGroup1 = BitConverter.ToInt16(buffer4, 0)
                                End If
                                If k + 1 <= channel_record_size Then
                                    tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                    ChannelTree(i).m_ChannelsInTree(j).m_MulticastGroup2 = BitConverter.ToInt16(buffer4, 0)
                                End If
                                If k + 1 <= channel_record_size Then
                                    tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                    ChannelTree(i).m_ChannelsInTree(j).m_MulticastGroup3 = BitConverter.ToInt16(buffer4, 0)
                                End If
                                If k + 1 <= channel_record_size Then
                                    tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                    ChannelTree(i).m_ChannelsInTree(j).m_MulticastGroup4 = BitConverter.ToInt16(buffer4, 0)
                                End If

                                ' Bytes of a record beyond the fields known here are read and
                                ' dropped, so the next record starts on its boundary; a 36-byte
                                ' record skips 3 bytes after the 33 known ones.
                                While k < channel_record_size
                                    If tree_file.Position > Convert.ToInt32(HeaderTree.m_FileLength) Then Exit While
                                    tree_file.Read(buffer4, 0, 1)
                                    tmplength = tmplength + 1 : k = k + 1
                                End While
                                ' This is normally channel_record_size, and it is less only
                                ' when the record was cut short by m_FileLength.
                                ChannelTree(i).m_StructSizePerChannel = k
                                'map tmp and ChannelTree to fix size per channel - must be the same for all spacer and channels...
                                empty_m_StructSize_TreePerChannel = Int(ChannelTree(i).m_StructSizePerChannel)
                            Next
                        Else
                            ChannelTree(i).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
                        End If
                        ' Bytes of the folder that remain after its header and channels are kept
                        ' raw in m_Prog. With m_StructSize 236, 3 channels of 33 and tmplength
                        ' 235, one byte is kept.
                        If ChannelTree(i).m_StructSize > tmplength Then
                            ' The leftover size is checked against the bytes left in the file
                            ' before it sizes the array and the read.
                            If Convert.ToInt64(ChannelTree(i).m_StructSize) - tmplength > tree_file.Length() - tree_file.Position Then
                                MsgBox("File has an error - Structure size does not match file size!", 16)
                                tree_file.Close()
                                Return False
                            End If
                            ' The ReDim gives one element more than is read, so the last element
                            ' of m_Prog stays zero.
                            ReDim ChannelTree(i).m_Prog(ChannelTree(i).m_StructSize - tmplength)
                            tree_file.Read(ChannelTree(i).m_Prog, 0, ChannelTree(i).m_StructSize - tmplength)
                        End If
                        ' Progress labels are updated after each folder: the folder number and the
                        ' byte position reached.
                        lbl_Items_Tree.Text = CType(i, System.String)
                        l_fileposition_Tree.Text = "/ " & CType(tree_file.Position, System.String)
                        ' At the end of the file the loop stops even when m_ItemCount promises
                        ' more folders.
                        If tree_file.Length() = tree_file.Position Then
                            Exit For
                        End If
                    Next
                    ' Empty folders take the per-channel size the tree's channels are read with,
                    ' also those read before the first channel.
                    For i = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                        If ChannelTree(i).m_ChannelsCount = 0 Then ChannelTree(i).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
                    Next
                    ' Folder 1's sizes are shown, since every folder is read with folder 1's
                    ' per-folder size.
                    l_structure_tree.Text = CType(ChannelTree(1).m_StructSizePerFolder, System.String)
                    l_structure_tree.Refresh()
                    l_structure_treeperchannel.Text = "/ " & CType(ChannelTree(1).m_StructSizePerChannel, System.String)
                    l_structure_treeperchannel.Refresh()
                Else
                    ' A tree with no items still returns True; only the header values are shown.
                    MsgBox("No items in file >" & t_FileName_channeltree.Text & "<")
                End If


                l_fileposition_Tree.Text = "/ " & CType(tree_file.Position, System.String)
                tree_file.Close()

            Case "xml"
                ' The StreamReader wraps the already opened stream and decodes it with the system
                ' default code page; closing the reader at the end of the scan also closes
                ' tree_file.
                Dim sr As New System.IO.StreamReader(tree_file, System.Text.Encoding.Default)
                Dim s1, s2 As String
                Dim z As Integer
                Dim b As Integer
                Dim bouquet_name As String
                Dim in_zapit, in_bouquet As Boolean
                Dim ServiceID, TransportStreamId, OrigianlNetworkId As Integer
                Dim SatPosition As Short
                Dim padded_caption As String

                With HeaderTree
                    ' The xml path has no header of its own, so the ID the tree path checks for is
                    ' written, and version and header size are taken from the form's empty_*
                    ' defaults.
                    .m_ID = Convert.ToUInt32(1121958970)
                    .m_Version = CType(empty_m_Version_Tree, System.UInt32)
                    .m_HeaderSize = CType(empty_HeaderSize_Tree, System.UInt32)
                    ' The file length starts at the header size and grows by each folder's size
                    ' after the scan.
                    .m_FileLength = .m_HeaderSize

                    .m_ItemCount = CType(0, System.UInt32)

                    .m_Type = LIST_TYPE.LT_FAVORITES

                    ' Header flags and the matching checkboxes are set together, so the form shows
                    ' the values that will be saved.
                    .m_bRequestForDelete = True
                    c_deleterequest_Tree.Checked = True
                    .m_bShowNumber = CType(0, System.Boolean)
                    c_shownumber_Tree.Checked = True
                    .m_bLocalNumber = True
                    c_localnumber_Tree.Checked = True

                    ReDim .FilterItemList(1)
                    .m_FilterItemCount = 2
                    .FilterItemList(1).m_Position = Convert.ToUInt16(0)
                    .FilterItemList(1).m_Lnb = Convert.ToUInt16(0)
                    .FilterItemList(1).m_DeviceID_m_SubID = Convert.ToUInt32(0)
                    .FilterItemList(1).m_DeviceID_m_Type = Convert.ToUInt16(0)
                    .FilterItemList(1).m_DeviceID_m_DllID = ""

                    ReDim .m_ChannelTypes(2)
                    For s = 0 To 2
                        .m_ChannelTypes(s) = True
                    Next

                    c_channeltype_TV.Checked = True
                    c_channeltype_Radio.Checked = True
                    c_channeltype_Other.Checked = True

                    s2 = "Bouquet"

                    ' The caption "Bouquet" is padded with NULs to 64 characters.
                    .m_Caption = s2 & New String(Chr(0), 64 - Len(s2))

                    padded_caption = s2
                    ' Same tail rule as the tree path: "Bouquet" has 7 characters, so
                    ' m_Caption_Last4 is "quet" and m_Caption_Last5 is "uquet", each NUL-padded to
                    ' 64.
                    If Len(padded_caption) < 5 Then padded_caption = New String(Chr(0), 5) & padded_caption
                    .m_Caption_Last4 = Mid(padded_caption, 1 + Len(padded_caption) - 4, 4) & New String(Chr(0), 60)
                    .m_Caption_Last5 = Mid(padded_caption, 1 + Len(padded_caption) - 5, 5) & New String(Chr(0), 59)

                    'SatPosition()
                    ReDim .m_SatPosition(500)
                    For s = 1 To 500
                        .m_SatPosition(s) = 0
                    Next

                    .m_SatPositionCount = 0
                    .m_SortType = ProgEdit.form_progedit.SORT_TYPE.ST_TYPE
                    .m_GroupType = ProgEdit.form_progedit.GROUP_TYPE.GT_NETWORK_NAME

                    ' The tree is reset to element 0 only, so the first bouquet grows it to index
                    ' 1 and bouquets are numbered from 1, as in the tree path.
                    ReDim ChannelTree(0)
                    ReDim ChannelTree(0).m_ChannelsInTree(0)

                    ' The list view is hidden while the arrays are rebuilt and is shown again once
                    ' the sizes are set.
                    listview_tree_channel_in.Hide()

                    ' This is a line-based scan, not an XML parser. in_zapit marks being inside
                    ' zapit and in_bouquet inside a bouquet. Channels count only when both are set,
                    ' and </zapit> ends the scan.
                    Do While sr.Peek() <> -1
                        s1 = sr.ReadLine
                        s1 = Replace(s1, Chr(9), " ")

                        If InStr(1, LCase(s1), "</zapit>") > 0 Then
                            in_zapit = 0 : Exit Do
                        End If

                        If InStr(1, LCase(s1), "</bouquet>") > 0 Then
                            in_bouquet = 0
                        End If

                        ' A channel line counts only inside both zapit and a bouquet; channel
                        ' lines before the first bouquet are ignored.
                        If in_zapit = True And in_bouquet = True And InStr(1, LCase(s1), "<channel") > 0 Then
                            z = z + 1
                            ' The channel array grows by one for each channel line, and z stays
                            ' equal to both the last index and m_ChannelsCount.
                            ReDim Preserve ChannelTree(b).m_ChannelsInTree(z)
                            ChannelTree(b).m_ChannelsCount = z
                            ' The bouquet name is cut or NUL-padded to exactly 64 characters; a
                            ' 70-character name keeps its first 64.
                            ChannelTree(b).m_Caption = Mid(bouquet_name & New String(Chr(0), 64), 1, 64)

                            ' Adding 12 skips the 12 characters of ' serviceid="' and starts at
                            ' the value, which runs to the next quote. Each later search runs on
                            ' what is left after the previous value, so serviceid, tsid, onid and
                            ' sat are found only in that order.
                            s1 = Mid(s1, InStr(1, LCase(s1), " serviceid=" & Chr(34)) + 12, Len(s1))
                            ' Values are parsed as hexadecimal: serviceid="2af8" gives 11000, and
                            ' tsid="3fd" gives 1021.
                            ServiceID = System.Convert.ToInt32(Mid(s1, 1, InStr(1, s1, Chr(34)) - 1), 16)
                            ChannelTree(b).m_ChannelsInTree(z).m_SID = Convert.ToUInt32(ServiceID)

                            ' ' tsid="' and ' onid="' are each 7 characters long, hence the + 7.
                            s1 = Mid(s1, InStr(1, LCase(s1), " tsid=" & Chr(34)) + 7, Len(s1))
                            TransportStreamId = System.Convert.ToInt32(Mid(s1, 1, InStr(1, s1, Chr(34)) - 1), 16)
                            ChannelTree(b).m_ChannelsInTree(z).m_TID = Convert.ToUInt32(TransportStreamId)

                            s1 = Mid(s1, InStr(1, LCase(s1), " onid=" & Chr(34)) + 7, Len(s1))
                            OrigianlNetworkId = System.Convert.ToInt32(Mid(s1, 1, InStr(1, s1, Chr(34)) - 1), 16)
                            ChannelTree(b).m_ChannelsInTree(z).m_NID = Convert.ToUInt32(OrigianlNetworkId)


                            ' For sat the text after " sat" is searched for its opening quote, so
                            ' any spacing before the value is passed over; the text between the
                            ' quotes goes to Str2Int.
                            s1 = Mid(s1, InStr(1, LCase(s1), " sat") + 4, Len(s1))
                            s1 = Mid(s1, InStr(1, LCase(s1), Chr(34)) + 1, Len(s1))
                            SatPosition = Str2Int(Mid(s1, 1, InStr(1, s1, Chr(34)) - 1))
                            ChannelTree(b).m_ChannelsInTree(z).m_SatPosition = Convert.ToUInt16(SatPosition)

                        End If

                        'switcher
                        If InStr(1, LCase(s1), "<zapit") > 0 Then in_zapit = True
                        If InStr(1, LCase(s1), "<bouquet") > 0 Then
                            in_bouquet = True

                            ' ' name="' is 7 characters, so the name starts right after the
                            ' opening quote and runs to the next one.
                            s1 = Mid(s1, InStr(1, LCase(s1), " name=" & Chr(34)) + 7, Len(s1))
                            ' The entities the .xml save writes (Str2Neutrino) are turned back into their characters.
                            bouquet_name = System.Net.WebUtility.HtmlDecode(Mid(s1, 1, InStr(1, s1, Chr(34)) - 1))
                            ' A new bouquet advances the folder counter, restarts channel
                            ' numbering at 1 and keeps m_ItemCount equal to the number of bouquets
                            ' so far.
                            b = b + 1
                            z = 0
                            HeaderTree.m_ItemCount = Convert.ToUInt32(b)

                            ' ReDim Preserve keeps the earlier bouquets and their channel arrays
                            ' while adding the new folder.
                            ReDim Preserve ChannelTree(b)

                            ChannelTree(b).m_Caption = Mid(bouquet_name & New String(Chr(0), 64), 1, 64)

                            ' Provisional sizes from the form defaults; m_StructSize is worked out
                            ' again after the scan, when the channel count is known.
                            ChannelTree(b).m_StructSize = empty_m_StructSize_TreePerFolder
                            ChannelTree(b).m_StructSizePerFolder = empty_m_StructSize_TreePerFolder
                            ChannelTree(b).m_StructSizePerChannel = empty_m_StructSize_TreePerChannel
                        End If
                    Loop

                    sr.Close()

                    ' Every folder is sized with folder 1's per-folder and per-channel sizes. With
                    ' 136 and 33, a bouquet of 3 channels gets 136 + 33 × 3 = 235, and that amount
                    ' is added to m_FileLength. With no bouquets the loop doesn't run.
                    For b = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                        ' The file length starts at the header size and adds every folder.
                        HeaderTree.m_FileLength = Convert.ToUInt32(HeaderTree.m_FileLength + ChannelTree(1).m_StructSizePerFolder + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(b).m_ChannelsCount))
                        ChannelTree(b).m_StructSize = ChannelTree(1).m_StructSizePerFolder + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(b).m_ChannelsCount)
                    Next


                    l_structure_tree.Text = CType(empty_m_StructSize_TreePerFolder, System.String)
                    l_structure_treeperchannel.Text = "/ " & CType(empty_m_StructSize_TreePerChannel, System.String)
                    l_headersize_tree.Text = .m_HeaderSize.ToString
                    l_Version_Tree.Text = .m_Version.ToString
                    l_ID_Tree.Text = "ID:" & .m_ID.ToString
                    listview_tree_channel_in.Show()
                    listview_tree_channel_in.Focus()
                    ' Adding entries is enabled only after an xml load; the tree path leaves
                    ' bt_Add as it was.
                    bt_Add.Enabled = True
                End With


        End Select

        ' The shared display code runs only for loads that got this far, since early returns skip
        ' it.
        l_ID_Tree.Text = "ID:" & HeaderTree.m_ID.ToString
        ' Both paths display folder 1's sizes, when the file has a folder.
        If HeaderTree.m_ItemCount > 0 Then
            l_structure_tree.Text = CType(ChannelTree(1).m_StructSizePerFolder, System.String)
            l_structure_treeperchannel.Text = "/ " & CType(ChannelTree(1).m_StructSizePerChannel, System.String)
        End If
        l_Version_Tree.Text = HeaderTree.m_Version.ToString
        l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString
        lbl_Items_Tree.Text = CType(HeaderTree.m_ItemCount, String)
        ' Each label is refreshed at once, so the values show before control goes back to the
        ' event loop.
        l_ID_Tree.Refresh()
        l_structure_tree.Refresh()
        l_structure_treeperchannel.Refresh()
        l_Version_Tree.Refresh()
        l_headersize_tree.Refresh()
        l_fileposition_Tree.Refresh()
        lbl_Items_Tree.Refresh()

        Return True
    End Function
#End Region 'ok

End Class
