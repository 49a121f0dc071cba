' Converts the loaded channel list and channel tree between five record layouts. It writes version
' numbers, header sizes and record sizes into the shared Header, Channel, HeaderTree and
' ChannelTree data, and mirrors each value into a form label. checkProgDVB_Version guesses the
' layout from the first channel's record size and can let the user confirm or change it. It then
' recomputes every record size and both expected file lengths from the label texts and stores the
' results in the form's empty_* fields. Two click handlers open that prompt, a tree-generator
' button checks its combo boxes before forwarding, and the multicast box gets a template on entry.
#Region "---Imports---"
Imports System.DirectoryServices
#End Region

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region "Functions"
    '-----Funktions ProgDVB-----

    Public Function checkProgDVB_Version(ByVal ask As Boolean) As Object
        ' From here on, runtime errors are skipped rather than raised until On Error GoTo 0 runs.
        ' The later Err.Number tests show whether any step before them failed.
        On Error Resume Next
        Dim item_index As Integer
        ' Never assigned, so every exit path returns Nothing; callers use the function only for
        ' its side effects on the shared data and labels.
        Dim return_value As Object = Nothing
        Dim input As String
        Dim detected_type As Byte
        ' The current record size picks the suggested layout: 863, 868, 876 and 884 map to 1 to 4,
        ' and any other value, including 886, maps to 5.
        If Channel(1).m_StructSize = 863 Then
            ' Under Resume Next, an error while evaluating the If condition continues into this
            ' block. An unreadable first channel is therefore caught here and ends the function
            ' with the version label set to unknown.
            If Err.Number <> 0 Then
                l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "unknown"
                Return return_value
            End If
            detected_type = 1
        ElseIf Channel(1).m_StructSize = 868 Then
            detected_type = 2
        ElseIf Channel(1).m_StructSize = 876 Then
            detected_type = 3
        ElseIf Channel(1).m_StructSize = 884 Then
            detected_type = 4
        Else
            detected_type = 5
        End If
        ' With ask False the detected type is used directly; with ask True the prompt is prefilled
        ' with that detected type.
        If ask = True Then
            input = InputBox( _
            vbLf & _
            "1 = for ProgDVB versions  4.53 - 4.55" & vbLf & _
            "2 = for ProgDVB versions  4.56 - 4.69" & vbLf & _
            "3 = for ProgDVB versions  4.70 - 4.82" & vbLf & _
            "4 = for ProgDVB versions  4.83 - 5.06" & vbLf & _
            "5 = for ProgDVB versions  5.07 - 5.xx" & vbLf & _
            "Which version of ProgDVB do you want to use:" _
            , "ProgEdit - ProgDVB Version Changer for channellist", detected_type)
            ' An empty reply, which is also what cancelling the box returns, leaves all data
            ' unchanged.
            If input = "" Then
                Return return_value
            Else
                input = Str2Int(input)
                ' Int forces the converted text to a whole number before the range check, so
                ' anything outside 1 to 5 is rejected with a message and nothing is changed.
                If Int(input) < 1 Or Int(input) > 5 Then
                    MsgBox( _
                    "Your input : -> " & input & " <- is not valid." & vbLf & _
                    "Only Typ 1 - 5 are allowed !", _
                    MsgBoxStyle.Information, _
                    "ProgEdit - ProgDVB Version Changer for channellist")
                    Return return_value
                End If
            End If
        Else
            input = detected_type
        End If
        ' Input is text compared with numbers by implicit conversion; any value that is not 1 to 4
        ' falls through to the last branch, layout 5.
        If input = 1 Then
            Header.m_Version = 113 '4.53 - 4.55 - Base value from version 4.40 - 5.0 + ((5 RecordingEntrys * 2) * 2 byte)
            l_Version.Text = Format(113)
            Header.m_HeaderSize = 20
            l_headersize.Text = Format(20)
            Channel(1).m_StructSize = 863
            l_structure.Text = Format(863)
            HeaderTree.m_Version = 105 '4.53 - 4.55
            l_Version_Tree.Text = Format(105)
            HeaderTree.m_HeaderSize = 2188 '2172 + 16
            l_headersize_tree.Text = Format(2188)
            ChannelTree(1).m_StructSizePerFolder = 136
            l_structure_tree.Text = Format(136)
            ChannelTree(1).m_StructSizePerChannel = 16
            l_structure_treeperchannel.Text = "/ 16"
            l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "4.53 - 4.55"

        ElseIf input = 2 Then
            Header.m_Version = 113 '4.56 - 4.69 - Base value from version 4.40 - 5.0 + ((6 RecordingEntrys * 2) * 2 byte)
            l_Version.Text = Format(113)
            Header.m_HeaderSize = 20
            l_headersize.Text = Format(20)
            Channel(1).m_StructSize = 868
            l_structure.Text = Format(868)
            HeaderTree.m_Version = 105 '4.56 - 4.69
            l_Version_Tree.Text = Format(105)
            HeaderTree.m_HeaderSize = 2188
            l_headersize_tree.Text = Format(2188)
            ChannelTree(1).m_StructSizePerFolder = 136
            l_structure_tree.Text = Format(136)
            ChannelTree(1).m_StructSizePerChannel = 16
            l_structure_treeperchannel.Text = "/ 16"
            l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "4.56 - 4.69"

        ElseIf input = 3 Then
            Header.m_Version = 114 '4.70 - 4.82 - Base value from vesion 4.40 - 5.0 + ((6 RecordingEntrys * 2) + 6 tmpRecFlagsEntrys * 2 byte)
            l_Version.Text = Format(114)
            Header.m_HeaderSize = 20
            l_headersize.Text = Format(20)
            Channel(1).m_StructSize = 876
            l_structure.Text = Format(876)
            HeaderTree.m_Version = 106 '4.70 - 4.82
            l_Version_Tree.Text = Format(106)
            HeaderTree.m_HeaderSize = 2206 '2172 + 34
            l_headersize_tree.Text = Format(2206)
            ChannelTree(1).m_StructSizePerFolder = 136
            l_structure_tree.Text = Format(136)
            ChannelTree(1).m_StructSizePerChannel = 29 '13 + 16 oder 15 + 14
            l_structure_treeperchannel.Text = "/ 29"
            l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "4.70 - 4.82"

        ElseIf input = 4 Then
            Header.m_Version = 114 '4.83 - 5.06 - Base value from vesion 4.40 - 5.0 + ((6 RecordingEntrys * 2) + 8 tmpRecFlagsEntrys *2 byte)
            l_Version.Text = Format(114)
            Header.m_HeaderSize = 20
            l_headersize.Text = Format(20)
            Channel(1).m_StructSize = 884
            l_structure.Text = Format(884)
            HeaderTree.m_Version = 107 '4.83 - 5.06
            l_Version_Tree.Text = Format(107)
            ' For layouts 4 and 5 the field is set to 2206 but the label to 2222. A later step
            ' copies the label back into this field, so 2222 is the value that remains.
            HeaderTree.m_HeaderSize = 2206
            l_headersize_tree.Text = Format(2222)
            ChannelTree(1).m_StructSizePerFolder = 136
            l_structure_tree.Text = Format(136)
            ChannelTree(1).m_StructSizePerChannel = 33 '13 + 16 + 4 oder 15 + 14 + 4
            l_structure_treeperchannel.Text = "/ 33"
            l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "4.83 - 5.06"

        Else
            Header.m_Version = 114 '5.07 - xx - Base value from vesion 4.40 - 5.0 + ((6 RecordingEntrys * 2) + 8 tmpRecFlagsEntrys *2 byte )
            l_Version.Text = Format(114)
            Header.m_HeaderSize = 20
            l_headersize.Text = Format(20)
            Channel(1).m_StructSize = 886
            l_structure.Text = Format(886)
            HeaderTree.m_Version = 107 '5.07 - xx
            l_Version_Tree.Text = Format(107)
            HeaderTree.m_HeaderSize = 2206
            l_headersize_tree.Text = Format(2222)
            ChannelTree(1).m_StructSizePerFolder = 136
            l_structure_tree.Text = Format(136)
            ChannelTree(1).m_StructSizePerChannel = 33 '13 + 16 + 4 oder 15 + 14 + 4
            l_structure_treeperchannel.Text = "/ 33"
            l_ProgDVB_Version.Text = "ProgDVB Ver" & vbLf & "5.07 - 5.xx"

        End If

        ' The branches below differ only in whether error trapping is switched off first. When no
        ' error has occurred yet, On Error GoTo 0 makes any later failure raise instead of being
        ' skipped.
        If Int(Header.m_HeaderSize) > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                ' The header size is read back from the label text by implicit conversion, so the
                ' label is the authoritative value for the rest of the function.
                Header.m_HeaderSize = l_headersize.Text
                If Channel(1).m_StructSize > -1 Then
                    ' Expected list file length is header plus items times record size. For
                    ' example, 20 + 100 × 868 = 86820 for a 100-channel list in layout 2.
                    Header.m_FileLength = Header.m_HeaderSize + (Header.m_ItemCount * Channel(1).m_StructSize)
                    l_fileposition.Text = "/ " & Header.m_FileLength
                    l_fileposition.Refresh()
                End If
                empty_HeaderSize = l_headersize.Text
            Else
                Header.m_HeaderSize = l_headersize.Text
                If Channel(1).m_StructSize > -1 Then
                    Header.m_FileLength = Header.m_HeaderSize + (Header.m_ItemCount * Channel(1).m_StructSize)
                    l_fileposition.Text = "/ " & Header.m_FileLength
                    l_fileposition.Refresh()
                End If
                empty_HeaderSize = Int(l_headersize.Text)
            End If
        Else
            empty_HeaderSize = Int(l_headersize.Text)
        End If

        If Channel(1).m_StructSize > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                ' Every channel from 1 to ItemCount gets the new record size. With zero items the
                ' loop does nothing and the file length equals the header size.
                For item_index = 1 To Header.m_ItemCount
                    Channel(item_index).m_StructSize = l_structure.Text
                Next
                Header.m_FileLength = Header.m_HeaderSize + (Header.m_ItemCount * Channel(1).m_StructSize)
                l_fileposition.Text = "/ " & Header.m_FileLength
                l_fileposition.Refresh()
                empty_m_StructSize = Int(l_structure.Text)
            Else
                For item_index = 1 To Header.m_ItemCount
                    Channel(item_index).m_StructSize = l_structure.Text
                Next
                Header.m_FileLength = Header.m_HeaderSize + (Header.m_ItemCount * Channel(1).m_StructSize)
                l_fileposition.Text = "/ " & Header.m_FileLength
                l_fileposition.Refresh()
                empty_m_StructSize = Int(l_structure.Text)
            End If
        Else
            empty_m_StructSize = Int(l_structure.Text)
        End If

        ' Both the first folder's total size and its channel count must be non-negative before the
        ' tree sizes are rebuilt.
        If ChannelTree(1).m_StructSize > -1 And ChannelTree(1).m_ChannelsCount > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                ' Tree length starts as header plus one fixed folder block per folder, then the
                ' loop adds per-channel bytes. For layout 3 with two folders of 10 and 5 channels:
                ' 2206 + 2×136 = 2478, then + 290 = 2768, then + 145 = 2913.
                HeaderTree.m_FileLength = HeaderTree.m_HeaderSize + (ChannelTree(1).m_StructSizePerFolder * HeaderTree.m_ItemCount)
                For item_index = 1 To HeaderTree.m_ItemCount
                    ' Each folder's total size is the fixed folder size plus the per-channel size
                    ' times its channel count. For example, 136 + 29 × 10 = 426. The per-channel
                    ' size comes from the "/ n" label text passed through Str2Int.
                    ChannelTree(item_index).m_StructSize = Int(l_structure_tree.Text) + _
                    (Int(Str2Int(l_structure_treeperchannel.Text)) * ChannelTree(item_index).m_ChannelsCount)
                    ChannelTree(item_index).m_StructSizePerFolder = Int(l_structure_tree.Text)
                    ChannelTree(item_index).m_StructSizePerChannel = Int(Str2Int(l_structure_treeperchannel.Text))
                    ' ChannelTree(1)'s per-channel size is used for every folder; the loop has
                    ' just set that field to the same value for all folders.
                    HeaderTree.m_FileLength = HeaderTree.m_FileLength + (ChannelTree(1).m_StructSizePerChannel * (ChannelTree(item_index).m_ChannelsCount))
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next
                empty_m_StructSize_TreePerFolder = Int(l_structure_tree.Text)
                empty_m_StructSize_TreePerChannel = Int(Str2Int(l_structure_treeperchannel.Text))
            Else
                HeaderTree.m_FileLength = HeaderTree.m_HeaderSize + (ChannelTree(1).m_StructSizePerFolder * HeaderTree.m_ItemCount)
                For item_index = 1 To HeaderTree.m_ItemCount
                    ChannelTree(item_index).m_StructSize = Int(l_structure_tree.Text) + _
                    (Int(Str2Int(l_structure_treeperchannel.Text)) * ChannelTree(item_index).m_ChannelsCount)
                    ChannelTree(item_index).m_StructSizePerFolder = Int(l_structure_tree.Text)
                    ChannelTree(item_index).m_StructSizePerChannel = Int(Str2Int(l_structure_treeperchannel.Text))
                    HeaderTree.m_FileLength = HeaderTree.m_FileLength + (ChannelTree(1).m_StructSizePerChannel * (ChannelTree(item_index).m_ChannelsCount))
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next
                empty_m_StructSize_TreePerFolder = Int(l_structure_tree.Text)
                empty_m_StructSize_TreePerChannel = Int(Str2Int(l_structure_treeperchannel.Text))
            End If
        Else
            empty_m_StructSize_TreePerFolder = Int(l_structure_tree.Text)
            empty_m_StructSize_TreePerChannel = Int(Str2Int(l_structure_treeperchannel.Text))
        End If

        If Int(HeaderTree.m_HeaderSize) > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                ' The tree header size is replaced with the label value and the tree length
                ' recomputed from it. This gives 2222 rather than 2206 as the header part for
                ' layouts 4 and 5.
                HeaderTree.m_HeaderSize = l_headersize_tree.Text
                HeaderTree.m_FileLength = HeaderTree.m_HeaderSize + (ChannelTree(1).m_StructSizePerFolder * HeaderTree.m_ItemCount)
                For item_index = 1 To HeaderTree.m_ItemCount
                    HeaderTree.m_FileLength = HeaderTree.m_FileLength + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(item_index).m_ChannelsCount)
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next
                empty_HeaderSize_Tree = Int(l_headersize_tree.Text)
            Else
                HeaderTree.m_HeaderSize = l_headersize_tree.Text
                HeaderTree.m_FileLength = HeaderTree.m_HeaderSize + (ChannelTree(1).m_StructSizePerFolder * HeaderTree.m_ItemCount)
                For item_index = 1 To HeaderTree.m_ItemCount
                    HeaderTree.m_FileLength = HeaderTree.m_FileLength + (ChannelTree(1).m_StructSizePerChannel * ChannelTree(item_index).m_ChannelsCount)
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next
                empty_HeaderSize_Tree = Int(l_headersize_tree.Text)
            End If
            Return return_value
        Else
            ' If the tree header size is negative, only the remembered value is refreshed and no
            ' tree length is recalculated.
            empty_HeaderSize_Tree = Int(l_headersize_tree.Text)
            Return return_value
        End If
    End Function

    Private Sub bt_VerConverterLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles bt_VerConverterLabel.Click
        ' Always shows the version prompt rather than applying the detected layout silently.
        checkProgDVB_Version(True)
    End Sub

    Private Sub l_ProgDVB_Version_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles l_ProgDVB_Version.Click
        ' The version label acts as a second button with the same behaviour.
        checkProgDVB_Version(True)
    End Sub

#End Region

#Region "Button Click"
    '-----Button Clicks "Edit Tree List"
    Private Sub b_ChanneltreeGenerator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles b_ChanneltreeGenerator.Click
        ' Group indices 0 to 3 are accepted, but sort index 0 is rejected, so the first sort entry
        ' counts as no choice.
        If ComboBox_Group.SelectedIndex < 0 Or ComboBox_Group.SelectedIndex > 3 Then
            MsgBox("It makes no sense! No group option selected!")
            Exit Sub
        ElseIf ComboBox_Sort.SelectedIndex < 1 Or ComboBox_Sort.SelectedIndex > 3 Then
            MsgBox("It makes no sense! No sort option selected!")
            Exit Sub
        End If
        ' The same sender and event arguments are forwarded to the folder-creation handler, which
        ' does the actual work.
        bt_treefolder_new_Click(sender, e)
    End Sub
#End Region 'Button Click

#Region "Varibles"

    'Function checkProgDVB_Version control
    'used for m_HeaderSize
    '/Function checkProgDVB_Version control
#End Region '/Varibles

#Region "Controls"
#End Region '/Controls

#Region "Other Events"
    Private Sub t_MultiCast_Enabled(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles t_MultiCast.Enter
        ' An empty box gets a zero address template so the user can type over its digits.
        If t_MultiCast.Text = "" Then
            t_MultiCast.Text = "000.000.000.000"
        End If
        ' Selecting only the first character puts the caret on the first digit of the address.
        t_MultiCast.SelectionStart = 0
        t_MultiCast.SelectionLength = 1
    End Sub
#End Region '/Other Events
End Class
