' Handles the editor window's startup, keyboard shortcuts, close confirmation, layout and
' file-open or save-as buttons. Load builds the channel list columns, hides the tree-editing
' controls, sizes the Channel and ChannelTree arrays from the headers and fills in empty-list
' defaults before the startup parameters are applied. When those parameters ask for command-line
' mode, Load opens the channel list and/or the tree, runs any requested exports and may queue the
' application's exit. The browse handlers share t_FileName with the plain Open and Save handlers:
' they put the picked path there, call the plain handler, then put the previous text back. Resize
' places controls at offsets from the form's current width and height.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form


    Private Sub form_progedit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lbl_Items.Text = Header.m_ItemCount.ToString

        ' ListView.Clear removes columns as well as items, so the column set below is always built
        ' from empty.
        listview_channel.Clear()

        lvwColumnSorter = New ListViewColumnSorter
        ' Once ListViewItemSorter is set, the list orders its items with this comparer whenever it
        ' sorts.
        listview_channel.ListViewItemSorter = lvwColumnSorter

        ' Each column's position is its index, so inserting, removing or reordering a column here
        ' changes the index of every column after it.
        listview_channel.Columns.Add("T", 20, HorizontalAlignment.Left)

        ' A zero-width column stays in the list but cannot be seen, so index 1 stays occupied.
        listview_channel.Columns.Add("", 0, HorizontalAlignment.Left)

        listview_channel.Columns.Add("#", 48, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Ch #", 48, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Caption", 130, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Service", 130, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Provider", 90, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Network", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SatPos", 46, HorizontalAlignment.Left)
        listview_channel.Columns.Add("LNB", 36, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Frequence", 66, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Polar", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Sym.Rate", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("FEC", 36, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("TID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("NID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("QAM", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Udat", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Cryp", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("AVC", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("DVB-S2", 52, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Adult", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("PMT", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("VID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("PCR", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("AC3", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("TXT", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ECM", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("SubID", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Type", 38, HorizontalAlignment.Left)
        listview_channel.Columns.Add("DllID", 52, HorizontalAlignment.Left)
        listview_channel.Columns.Add("MultiCastGroup", 88, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Port", 42, HorizontalAlignment.Left)
        listview_channel.Columns.Add("CurAPID", 54, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ChTyp", 46, HorizontalAlignment.Left)
        listview_channel.Columns.Add("Action", 60, HorizontalAlignment.Left)
        listview_channel.Columns.Add("ChInTree", 60, HorizontalAlignment.Left)

        ' The tree-editing controls start hidden, so the form opens showing only the channel list.
        t_FileName_channeltree.Visible = False
        bt_Explore_channeltree.Visible = False
        bt_VerConverterLabelTree.Visible = False
        bt_Open_channeltree.Visible = False
        bt_OpenExplore_channeltree.Visible = False
        bt_Save_channeltree.Visible = False
        bt_SaveExplore_channeltree.Visible = False
        l_channeltree.Visible = False

        listview_tree_channel_in.Visible = False
        l_treefolder.Visible = False
        t_treefolder.Visible = False
        bt_treefolder_new.Visible = False
        bt_treefolder_add.Visible = False
        bt_treefolder_change.Visible = False
        bt_up.Visible = False
        bt_down.Visible = False
        bt_left.Visible = False
        bt_right.Visible = False
        GroupBox_Tree.Visible = False

        TreeView_ChannelTree.Visible = False


        bt_Open.Select()

        ' VB array bounds are upper indexes: New Boolean(2) gives three elements (0 to 2) and New
        ' Integer(500) gives 501.
        HeaderTree.m_ChannelTypes = New Boolean(2) {}
        HeaderTree.m_SatPosition = New Integer(500) {}

        ' ReDim with upper bound m_ItemCount gives m_ItemCount + 1 slots, so index 0 exists even
        ' when the count is 0, and the lines below write to it.
        ReDim Channel(Convert.ToInt32(Header.m_ItemCount))
        ReDim ChannelTree(Convert.ToInt32(HeaderTree.m_ItemCount))

        ' Header, structure-size fields and their labels hold the empty-list defaults until a file
        ' is opened.
        Header.m_Version = Convert.ToUInt32(empty_m_Version)
        l_Version.Text = empty_m_Version
        Header.m_HeaderSize = Convert.ToUInt32(empty_HeaderSize)
        l_headersize.Text = empty_HeaderSize
        Channel(0).m_StructSize = Convert.ToInt32(empty_m_StructSize)
        l_structure.Text = empty_m_StructSize

        HeaderTree.m_Version = Convert.ToUInt32(empty_m_Version_Tree)
        l_Version_Tree.Text = empty_m_Version_Tree
        HeaderTree.m_HeaderSize = Convert.ToUInt32(empty_HeaderSize_Tree)
        l_headersize_tree.Text = empty_HeaderSize_Tree
        ChannelTree(0).m_StructSizePerFolder = Convert.ToInt32(empty_m_StructSize_TreePerFolder)
        l_structure_tree.Text = empty_m_StructSize_TreePerFolder
        ChannelTree(0).m_StructSizePerChannel = Convert.ToInt32(empty_m_StructSize_TreePerChannel)
        l_structure_treeperchannel.Text = "/ " & empty_m_StructSize_TreePerChannel

        checkProgDVB_Version(False)
        ' The Start_ values tested below are read after ReadDefaultParameter runs.
        ReadDefaultParameter()

        ' Len returns 0 for Nothing as well as for an empty string, so an unset path leaves the
        ' field unchanged.
        If Len(Start_ChannelListFile) > 0 Then
            t_FileName.Text = Start_ChannelListFile
        End If

        If Len(Start_ChannelListFileTree) > 0 Then
            t_FileName_channeltree.Text = Start_ChannelListFileTree
        End If

        If Len(Start_ChannelListOverwriteFile) > 0 Then
            OpenFileDialog4.FileName = Start_ChannelListOverwriteFile
        End If

        ' Only 0 clears both checkboxes; any other value checks both.
        If Start_CheckDoubleChannels = 0 Then
            dblChannelCheckbox.Checked = False
            overwremptyvaluesCheckbox.Checked = False
        Else
            dblChannelCheckbox.Checked = True
            overwremptyvaluesCheckbox.Checked = True
        End If
        
        ' VB And evaluates both sides; loading happens only when command-line mode is 1 and a list
        ' path is set.
        If Start_CommandLineModus = 1 And Len(Start_ChannelListFile) > 0 Then

            stat_busy()

            ' Labels are blanked and repainted at once, so old header values disappear before the
            ' load runs on the UI thread.
            l_ID.Text = ""
            l_structure.Text = ""
            l_Version.Text = ""
            l_headersize.Text = ""

            l_ID.Refresh() : l_structure.Refresh() : l_Version.Refresh() : l_headersize.Refresh()


            ' On success the list and properties box stay hidden while Display(False) refills the
            ' list, and are shown again afterwards.
            If OpenChannel() Then

                listview_channel.Hide()
                GroupBox_ChannelProperties.Hide()

                Display(False)

                ' The structure size shown comes from the entry at index 1.
                l_structure.Text = Channel(1).m_StructSize.ToString
                GroupBox_ChannelProperties.Show()
                listview_channel.Show()
                listview_channel.Focus()
                bt_Add.Enabled = True

                ' This flag is set only after a list has loaded successfully.
                channellisttree_OK4loading = True
                stat_done()
            Else
                MsgBox("Error while loading!")
                stat_bad()
            End If

        End If


        If Start_CommandLineModus = 1 And Len(Start_ChannelListFileTree) > 0 Then

            ' The mode label is set before SetChannelMode; Resize compares this same text to
            ' choose the channel list's width.
            l_modestatus.Text = "Channel Manager"
            SetChannelMode()
            stat_busy()

            l_ID_Tree.Text = ""
            l_structure_tree.Text = ""
            l_Version_Tree.Text = ""
            l_headersize_tree.Text = ""

            l_ID_Tree.Refresh() : l_structure_tree.Refresh() : l_Version_Tree.Refresh() : l_headersize_tree.Refresh()

            If OpenChannelTree() Then

                listview_tree_channel_in.Hide()

                DisplayTree(False)

                listview_tree_channel_in.Show()
                listview_tree_channel_in.Focus()
                bt_Add.Enabled = True

                ' Node 0 is expanded only when the tree header reports at least one item.
                If Convert.ToInt32(HeaderTree.m_ItemCount) > 0 Then
                    TreeView_ChannelTree.Nodes(0).Expand()
                End If

                ' The channel list display is refreshed again once the tree has loaded.
                Display(False)
                stat_done()
            Else
                MsgBox("Error while loading!")
                stat_bad()
            End If

        End If

        ' doing the channel lists export
        If Start_CommandExport = 1 And Start_CommandExportChannelList = 1 And Len(Start_ExportFile_ChannelList) > 0 Then
            ' Exports run after both loads, so they work from whatever lists were opened above.
            CommandExportChannelList(Start_ExportFile_ChannelList)
        End If

        If Start_CommandExport = 1 And Start_CommandExportChannelListTree = 1 And Len(Start_ExportFile_ChannelListTree) > 0 Then
            CommandExportChannelListTree(Start_ExportFile_ChannelListTree)

        End If


        ' Exiting needs all three flags positive; with command-line mode alone the window stays
        ' open.
        If Start_CommandLineModus > 0 And Start_CommandExport > 0 And Start_ExitAfterCommandLine > 0 Then
            ' BeginInvoke queues ExitThread on the form's message loop, so the exit happens after
            ' Load returns instead of during form creation.
            BeginInvoke(New MethodInvoker(AddressOf Application.ExitThread))
            Exit Sub
        End If

    End Sub


    Private Sub Form_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' KeyData is the key code combined with modifier flags; 131072 is Keys.Control, so the
        ' codes below are Ctrl combinations.
        If e.KeyData = Keys.F1 Then
            bt_help_Click(sender, e)
        ElseIf e.KeyData = 131120 Then
            ' 131120 is Control (131072) plus the 0 key (48); subtracting 131110 gives 10, so
            ' Ctrl+0 sorts column 10.
            Dim sort_column As Object = e.KeyData - 131110
            column_sorter(sort_column)
        ElseIf e.KeyData >= 131121 And e.KeyData <= 131129 Then
            ' Ctrl+1 to Ctrl+9 give 131121 to 131129; subtracting 131120 maps them to columns 1 to
            ' 9.
            Dim sort_column As Object = e.KeyData - 131120
            column_sorter(sort_column)
        ElseIf e.KeyData = 131137 Then
            ' Selects rows 0 to m_ItemCount - 1; the list must hold at least that many items, and
            ' a count of 0 selects nothing.
            For i As Integer = 1 To Convert.ToInt16(Header.m_ItemCount)
                listview_channel.Items(i - 1).Selected = True
            Next
        ElseIf e.KeyData = 131160 Or e.KeyData = 131118 Then
            bt_Delete_Click(sender, e)
        ElseIf e.KeyData = 131158 Or e.KeyData = 131117 Then
            bt_Add_Click(sender, e)
        ElseIf e.KeyData = 131149 Then
            bt_Modify_Click(sender, e)
        ElseIf e.KeyData = 131152 Then
            bt_Apply_lngstream_Click(sender, e)
        ElseIf e.KeyData = 131142 Then
            ' The prompt appears only when the search box is empty; cancelling InputBox returns an
            ' empty string and the search still runs.
            If Len(t_searchstring.Text) = 0 Then

                t_searchstring.Text = InputBox("Please input your search string:", "ProgEdit - Search Function")

            End If
            bt_search_Click(sender, e)
        ElseIf e.KeyData = 131155 Then
            bt_Save_Click(sender, e)
        ElseIf e.KeyData = 131151 Then
            bt_Open_Click(sender, e)
        Else
            ' Unmatched keys leave e.Handled False, so they reach other handlers as usual.
            Exit Sub
        End If

        e.Handled = True

    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim dlg As Object
        ' The prompt appears on every close, whether or not anything was changed.
        dlg = MsgBox("Do you really want to loose your changes ?" & ControlChars.Lf & ControlChars.Lf & "     Do you really want to close ProgEdit ?", MsgBoxStyle.YesNo, "ProgEdit - Exit")

        ' MsgBox returns a MsgBoxResult whose name Convert.ToString gives, so only the Yes button
        ' lets the form close.
        If Convert.ToString(dlg) = "Yes" Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub form_progedit_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' In Channel Manager mode the list takes nearly the full width; otherwise 398 pixels are
        ' left on the right for the tree panel, which starts at Width - 342.
        If l_modestatus.Text = "Channel Manager" Then
            listview_channel.Width = Me.Width - 24
        Else
            listview_channel.Width = Me.Width - 398
        End If
        listview_channel.Height = Me.Height - 355

        bt_Selectall.Top = listview_channel.Height + 88
        l_selected_channels.Top = listview_channel.Height + 88

        ' At a width of 1120 this gives 1120 - 752 + 378 = 746 pixels.
        t_FileName.Width = Me.Width - 744 - 8 + (1120 - 742)

        ' The buttons move by Width - 744, one pixel right for each pixel of growth; at width 1120
        ' bt_Open sits 370 pixels right of t_FileName.Left.
        bt_Open.Left = t_FileName.Left - 8 + (Me.Width - 744) + 2

        bt_OpenExplore.Left = t_FileName.Left - 8 + 56 + (Me.Width - 744) + 2

        bt_Save.Left = t_FileName.Left - 8 + (Me.Width - 744) + 106

        bt_SaveExplore.Left = t_FileName.Left - 8 + 56 + (Me.Width - 744) + 106

        bt_Import.Left = t_FileName.Left - 8 + (Me.Width - 744) + 218

        bt_overwritenames.Left = t_FileName.Left - 8 + (Me.Width - 744) + 274

        bt_Explore.Left = t_FileName.Left - 8 + (Me.Width - 744) + 370

        bt_channellist_new.Left = t_FileName.Left - 8 + (Me.Width - 744) + 330

        bt_help.Left = t_FileName.Left - 8 + (Me.Width - 744) + 698

        GroupBox_ChannelInfo.Left = t_FileName.Left - 8 + (Me.Width - 744) + 402

        GroupBox_ChannelProperties.Top = listview_channel.Top + listview_channel.Height + 24

        GroupBox_LngStreams.Top = listview_channel.Height + 104

        GroupBox_LngStreams.Left = t_FileName.Left - 8 + 528

        ' The tree panel stays 342 pixels from the form's right edge and matches the list's
        ' height.
        listview_tree_channel_in.Left = Me.Width - 342
        l_channeltree.Left = listview_tree_channel_in.Left + 48
        listview_tree_channel_in.Height = Me.Height - 355

        TreeView_ChannelTree.Left = Me.Width - 342
        TreeView_ChannelTree.Height = Me.Height - 355

        ' The four arrow buttons share a column 40 pixels left of the tree panel.
        bt_up.Left = Me.Width - 382
        bt_down.Left = Me.Width - 382
        bt_right.Left = Me.Width - 382
        bt_left.Left = Me.Width - 382

        t_FileName_channeltree.Left = Me.Width - 744 - 8 + 410

        bt_Explore_channeltree.Left = t_FileName_channeltree.Left - 8 + 312
        bt_VerConverterLabelTree.Left = t_FileName_channeltree.Left - 8 + 236

        bt_treefolder_new.Left = t_FileName_channeltree.Left + 0

        bt_Open_channeltree.Left = t_FileName_channeltree.Left + 0
        bt_OpenExplore_channeltree.Left = t_FileName_channeltree.Left + 40
        bt_Save_channeltree.Left = t_FileName_channeltree.Left + 80
        bt_SaveExplore_channeltree.Left = t_FileName_channeltree.Left + 120

        l_treefolder.Left = t_FileName_channeltree.Left + 160
        t_treefolder.Left = t_FileName_channeltree.Left + 160
        bt_treefolder_add.Left = t_FileName_channeltree.Left + 294
        bt_treefolder_change.Left = t_FileName_channeltree.Left + 242
        GroupBox_Tree.Left = t_FileName_channeltree.Left + 120
        GroupBox_Tree.Top = Me.Height - 263

        ' The duplicate-channel error list follows the form's size the same way, with its buttons
        ' and checkboxes tied to the channel list's height.
        ListView_doublechannelerrors.Width = Me.Width - 102
        ListView_doublechannelerrors.Height = Me.Height - 387
        bt_ListView_doublechannelerrors.Top = listview_channel.Height + 88
        bt_Delete_doublechannelerrors.Top = listview_channel.Height + 88
        dblChannelCheckbox.Top = listview_channel.Height + 105
        l_dblChannelCheckbox.Top = listview_channel.Height + 105
        overwremptyvaluesCheckbox.Top = listview_channel.Height + 105
        l_overwremptyvaluesCheckbox.Top = listview_channel.Height + 105

    End Sub

    Private Sub bt_Manager_chanel_tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Manager_chanel_tree.Click

        SetChannelMode()

    End Sub

    Private Sub bt_Explore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Explore.Click

        Dim dlg As Object
        dlg = OpenFileDialog1.ShowDialog

        ' Or evaluates both sides; the handler stops on Cancel or an empty name, and only the path
        ' is set, nothing is opened.
        If Not Convert.ToString(dlg) = "OK" Or Not Len(OpenFileDialog1.FileName) > 0 Then
            Exit Sub
        End If

        t_FileName.Text = OpenFileDialog1.FileName

    End Sub

    Private Sub bt_SaveExplore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_SaveExplore.Click

        Dim dlg As Object
        ' The current path is kept so it can be restored once the save to the chosen file is done.
        Dim ProgEdit_ChannelListFile As String = t_FileName.Text

        dlg = SaveFileDialog1.ShowDialog

        If Not Convert.ToString(dlg) = "OK" Or Not Len(SaveFileDialog1.FileName) > 0 Then
            Exit Sub
        End If

        t_FileName.Text = SaveFileDialog1.FileName

        ' bt_Save_Click reads its target from t_FileName, which is why the chosen name is placed
        ' there first.
        bt_Save_Click(sender, e)

        ' The box shows the previously entered path again, whether or not the save succeeded.
        t_FileName.Text = ProgEdit_ChannelListFile


    End Sub

    Private Sub bt_OpenExplore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_OpenExplore.Click

        Dim dlg As Object
        ' The current path is kept so the box can be restored after opening the picked file.
        Dim ProgEdit_ChannelListFile As String = t_FileName.Text

        dlg = OpenFileDialog2.ShowDialog

        If Not Convert.ToString(dlg) = "OK" Or Not Len(OpenFileDialog2.FileName) > 0 Then
            Exit Sub
        End If

        t_FileName.Text = OpenFileDialog2.FileName

        bt_Open_Click(sender, e)

        ' The box shows the previously entered path again even though the list now comes from the
        ' picked file.
        t_FileName.Text = ProgEdit_ChannelListFile

    End Sub

    Private Sub bt_Open_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Open.Click

        stat_busy()

        l_ID.Text = ""
        l_structure.Text = ""
        l_Version.Text = ""
        l_headersize.Text = ""

        l_ID.Refresh() : l_structure.Refresh() : l_Version.Refresh() : l_headersize.Refresh()


        ' Unlike the command-line path in Load, a successful open here also checks the version and
        ' looks for duplicate channels before the list is shown.
        If OpenChannel() Then
            checkProgDVB_Version(False)
            Check_channellist4Double(False)
            listview_channel.Hide()
            GroupBox_ChannelProperties.Hide()

            Display(False)

            l_structure.Text = Channel(1).m_StructSize.ToString
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            bt_Add.Enabled = True
            ' The flag is set here, as in Load, only after the list has loaded successfully.
            channellisttree_OK4loading = True
            stat_done()
        Else
            MsgBox("Error while loading!")
            stat_bad()
        End If

    End Sub


End Class
