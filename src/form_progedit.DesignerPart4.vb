Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()


        '
        'bt_Save_channeltree
        '
        bt_Save_channeltree.Text = "Save"
        ToolTip_Long.SetToolTip(bt_Save_channeltree, "Save channel tree list and use the name in the text box below.")
        '
        'l_channeltree
        '
        l_channeltree.Cursor = System.Windows.Forms.Cursors.Default
        l_channeltree.FlatStyle = System.Windows.Forms.FlatStyle.System
        l_channeltree.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        l_channeltree.Location = New System.Drawing.Point(448, 6)
        l_channeltree.Name = "l_channeltree"
        l_channeltree.Size = New System.Drawing.Size(232, 16)
        l_channeltree.TabIndex = 68
        l_channeltree.Text = "Channel List - File Options"
        l_channeltree.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'label_workstat
        '
        label_workstat.Location = New System.Drawing.Point(144, 23)
        label_workstat.Name = "label_workstat"
        label_workstat.RightToLeft = System.Windows.Forms.RightToLeft.No
        label_workstat.Size = New System.Drawing.Size(56, 16)
        label_workstat.TabIndex = 0
        label_workstat.Text = "Status:"
        label_workstat.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'l_workstattime
        '
        l_workstattime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstattime.ForeColor = System.Drawing.Color.Maroon
        l_workstattime.Location = New System.Drawing.Point(152, 48)
        l_workstattime.Name = "l_workstattime"
        l_workstattime.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_workstattime.Size = New System.Drawing.Size(48, 12)
        l_workstattime.TabIndex = 2
        l_workstattime.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_no_size
        '
        l_no_size.Location = New System.Drawing.Point(9, 48)
        l_no_size.Name = "l_no_size"
        l_no_size.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        l_no_size.Size = New System.Drawing.Size(48, 12)
        l_no_size.TabIndex = 0
        l_no_size.Text = ":No/Size"
        '
        'l_ID
        '
        l_ID.Location = New System.Drawing.Point(104, 12)
        l_ID.Name = "l_ID"
        l_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_ID.Size = New System.Drawing.Size(96, 12)
        l_ID.TabIndex = 0
        l_ID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_fileposition
        '
        l_fileposition.Location = New System.Drawing.Point(88, 48)
        l_fileposition.Name = "l_fileposition"
        l_fileposition.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_fileposition.Size = New System.Drawing.Size(64, 12)
        l_fileposition.TabIndex = 0
        l_fileposition.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_structure
        '
        l_structure.Location = New System.Drawing.Point(48, 36)
        l_structure.Name = "l_structure"
        l_structure.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_structure.Size = New System.Drawing.Size(40, 12)
        l_structure.TabIndex = 0
        l_structure.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_Version
        '
        l_Version.Location = New System.Drawing.Point(48, 12)
        l_Version.Name = "l_Version"
        l_Version.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_Version.Size = New System.Drawing.Size(40, 12)
        l_Version.TabIndex = 0
        l_Version.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_struktversion
        '
        l_struktversion.Cursor = System.Windows.Forms.Cursors.Hand
        l_struktversion.ForeColor = System.Drawing.Color.RoyalBlue
        l_struktversion.Location = New System.Drawing.Point(9, 12)
        l_struktversion.Name = "l_struktversion"
        l_struktversion.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        l_struktversion.Size = New System.Drawing.Size(48, 12)
        l_struktversion.TabIndex = 0
        l_struktversion.Text = ":Version"
        ToolTip_Long.SetToolTip(l_struktversion, "Here you can change the  *header version* of channel list." & Constants.vbLf & "This could be useful if you want to convert a old channel lis" & _
                "t to new one.")
        '
        'l_structure_changer
        '
        l_structure_changer.Cursor = System.Windows.Forms.Cursors.Hand
        l_structure_changer.ForeColor = System.Drawing.Color.RoyalBlue
        l_structure_changer.Location = New System.Drawing.Point(2, 36)
        l_structure_changer.Name = "l_structure_changer"
        l_structure_changer.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        l_structure_changer.Size = New System.Drawing.Size(55, 12)
        l_structure_changer.TabIndex = 0
        l_structure_changer.Text = ":Structure"
        ToolTip_Long.SetToolTip(l_structure_changer, "Here you can change the  *header structure* of channel list." & Constants.vbLf & "This could be useful if you want to convert a old channel list" & _
                " to new one.")
        '
        'lbl_Items
        '
        lbl_Items.Location = New System.Drawing.Point(48, 48)
        lbl_Items.Name = "lbl_Items"
        lbl_Items.RightToLeft = System.Windows.Forms.RightToLeft.No
        lbl_Items.Size = New System.Drawing.Size(40, 12)
        lbl_Items.TabIndex = 0
        lbl_Items.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'l_workstat
        '
        l_workstat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat.ForeColor = System.Drawing.Color.Red
        l_workstat.Location = New System.Drawing.Point(144, 34)
        l_workstat.Name = "l_workstat"
        l_workstat.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_workstat.Size = New System.Drawing.Size(56, 16)
        l_workstat.TabIndex = 1
        l_workstat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox_ChannelInfo
        '
        GroupBox_ChannelInfo.Controls.Add(l_workstat)
        GroupBox_ChannelInfo.Controls.Add(l_workstattime)
        GroupBox_ChannelInfo.Controls.Add(label_workstat)
        GroupBox_ChannelInfo.Controls.Add(l_ProgDVB_Version)
        GroupBox_ChannelInfo.Controls.Add(l_fileposition)
        GroupBox_ChannelInfo.Controls.Add(l_SizeID)
        GroupBox_ChannelInfo.Controls.Add(l_struktversion)
        GroupBox_ChannelInfo.Controls.Add(l_structure_changer)
        GroupBox_ChannelInfo.Controls.Add(l_headersize)
        GroupBox_ChannelInfo.Controls.Add(l_ID)
        GroupBox_ChannelInfo.Controls.Add(l_no_size)
        GroupBox_ChannelInfo.Controls.Add(l_structure)
        GroupBox_ChannelInfo.Controls.Add(l_Version)
        GroupBox_ChannelInfo.Controls.Add(lbl_Items)
        GroupBox_ChannelInfo.Controls.Add(bt_VerConverterLabel)
        GroupBox_ChannelInfo.Location = New System.Drawing.Point(408, 8)
        GroupBox_ChannelInfo.Name = "GroupBox_ChannelInfo"
        GroupBox_ChannelInfo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        GroupBox_ChannelInfo.Size = New System.Drawing.Size(288, 68)
        GroupBox_ChannelInfo.TabIndex = 0
        GroupBox_ChannelInfo.TabStop = False
        GroupBox_ChannelInfo.Text = "Header Info"
        ToolTip_Long.SetToolTip(GroupBox_ChannelInfo, "All values in this application are in decimal")
        '
        'l_ProgDVB_Version
        '
        l_ProgDVB_Version.BackColor = System.Drawing.Color.LightGoldenrodYellow
        l_ProgDVB_Version.Cursor = System.Windows.Forms.Cursors.Hand
        l_ProgDVB_Version.ForeColor = System.Drawing.Color.RoyalBlue
        l_ProgDVB_Version.Location = New System.Drawing.Point(202, 32)
        l_ProgDVB_Version.Name = "l_ProgDVB_Version"
        l_ProgDVB_Version.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_ProgDVB_Version.Size = New System.Drawing.Size(76, 26)
        l_ProgDVB_Version.TabIndex = 258
        l_ProgDVB_Version.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'l_SizeID
        '
        l_SizeID.Cursor = System.Windows.Forms.Cursors.Hand
        l_SizeID.ForeColor = System.Drawing.Color.RoyalBlue
        l_SizeID.Location = New System.Drawing.Point(9, 24)
        l_SizeID.Name = "l_SizeID"
        l_SizeID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        l_SizeID.Size = New System.Drawing.Size(48, 12)
        l_SizeID.TabIndex = 0
        l_SizeID.Text = ":Size"
        ToolTip_Long.SetToolTip(l_SizeID, "Here you can change the  *header size* of channel list." & Constants.vbLf & "This could be useful if you want to convert a old channel list to ne" & _
                "w one.")
        '
        'l_headersize
        '
        l_headersize.Location = New System.Drawing.Point(48, 24)
        l_headersize.Name = "l_headersize"
        l_headersize.RightToLeft = System.Windows.Forms.RightToLeft.No
        l_headersize.Size = New System.Drawing.Size(40, 12)
        l_headersize.TabIndex = 3
        l_headersize.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'bt_VerConverterLabel
        '
        bt_VerConverterLabel.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_VerConverterLabel.Cursor = System.Windows.Forms.Cursors.Hand
        bt_VerConverterLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        bt_VerConverterLabel.ForeColor = System.Drawing.Color.RoyalBlue
        bt_VerConverterLabel.Location = New System.Drawing.Point(200, 14)
        bt_VerConverterLabel.Name = "bt_VerConverterLabel"
        bt_VerConverterLabel.Size = New System.Drawing.Size(80, 46)
        bt_VerConverterLabel.TabIndex = 259
        bt_VerConverterLabel.Text = "Vers.Converter"
        bt_VerConverterLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ToolTip_Long.SetToolTip(bt_VerConverterLabel, "Convert channellist and tree to ProgDVB version as you want")
        '
        'bt_treefolder_new
        '
        bt_treefolder_new.BackColor = System.Drawing.Color.AliceBlue
        bt_treefolder_new.Cursor = System.Windows.Forms.Cursors.Hand
        bt_treefolder_new.Location = New System.Drawing.Point(408, 8)
        bt_treefolder_new.Name = "bt_treefolder_new"
        bt_treefolder_new.Size = New System.Drawing.Size(40, 20)
        bt_treefolder_new.TabIndex = 200
        bt_treefolder_new.Text = "New"
        ToolTip_Long.SetToolTip(bt_treefolder_new, "Reset and delete all channels in channel tree list and set the default values fo" & _
                "r header infos.")
        '
        't_FileName_channeltree
        '
        t_FileName_channeltree.Location = New System.Drawing.Point(408, 32)
        t_FileName_channeltree.Name = "t_FileName_channeltree"
        t_FileName_channeltree.Size = New System.Drawing.Size(304, 20)
        t_FileName_channeltree.TabIndex = 202
        t_FileName_channeltree.Text = "C:\Programme\ProgDVB\Channels\ChannelList0.tree"
        '
        'bt_OpenExplore_channeltree
        '
        bt_OpenExplore_channeltree.BackColor = System.Drawing.Color.AliceBlue
        bt_OpenExplore_channeltree.Cursor = System.Windows.Forms.Cursors.Hand
        bt_OpenExplore_channeltree.Location = New System.Drawing.Point(448, 56)
        bt_OpenExplore_channeltree.Name = "bt_OpenExplore_channeltree"
        bt_OpenExplore_channeltree.Size = New System.Drawing.Size(32, 24)
        bt_OpenExplore_channeltree.TabIndex = 208
        bt_OpenExplore_channeltree.Text = "As"
        ToolTip_Long.SetToolTip(bt_OpenExplore_channeltree, "Open channel tree list where you can select in a dialog box which channel tree l" & _
                "ist you want.")
        '
        'bt_Open_channeltree
        '
        bt_Open_channeltree.BackColor = System.Drawing.Color.AliceBlue
        bt_Open_channeltree.Cursor = System.Windows.Forms.Cursors.Hand
        bt_Open_channeltree.Location = New System.Drawing.Point(408, 56)
        bt_Open_channeltree.Name = "bt_Open_channeltree"
        bt_Open_channeltree.Size = New System.Drawing.Size(40, 24)
        bt_Open_channeltree.TabIndex = 206
        bt_Open_channeltree.Text = "Open"
        ToolTip_Long.SetToolTip(bt_Open_channeltree, "Open channel tree list and use the name in the text box below.")
        '
        'bt_Explore
        '
        bt_Explore.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_Explore.Cursor = System.Windows.Forms.Cursors.Hand
        bt_Explore.Location = New System.Drawing.Point(376, 32)
        bt_Explore.Name = "bt_Explore"
        bt_Explore.Size = New System.Drawing.Size(24, 20)
        bt_Explore.TabIndex = 22
        bt_Explore.Text = "..."
        ToolTip_Long.SetToolTip(bt_Explore, "Click here to set the default file name for channel list.")
        '
        'listview_tree_channel_in
        '
        listview_tree_channel_in.BackColor = System.Drawing.Color.Honeydew
        listview_tree_channel_in.FullRowSelect = True
        listview_tree_channel_in.GridLines = True
        listview_tree_channel_in.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        listview_tree_channel_in.HideSelection = False
        listview_tree_channel_in.Location = New System.Drawing.Point(408, 88)
        listview_tree_channel_in.Name = "listview_tree_channel_in"
        listview_tree_channel_in.Size = New System.Drawing.Size(326, 224)
        listview_tree_channel_in.TabIndex = 16
        listview_tree_channel_in.View = System.Windows.Forms.View.Details
        '
        'TreeView_ChannelTree
        '
        TreeView_ChannelTree.AllowDrop = True
        TreeView_ChannelTree.BackColor = System.Drawing.Color.LightYellow
        TreeView_ChannelTree.HideSelection = False
        TreeView_ChannelTree.ImageIndex = -1
        TreeView_ChannelTree.Indent = 15
        TreeView_ChannelTree.ItemHeight = 14
        TreeView_ChannelTree.Location = New System.Drawing.Point(408, 88)
        TreeView_ChannelTree.Name = "TreeView_ChannelTree"
        TreeView_ChannelTree.SelectedImageIndex = -1
        TreeView_ChannelTree.Size = New System.Drawing.Size(326, 224)
        TreeView_ChannelTree.TabIndex = 230
        '
        't_treefolder
        '
        t_treefolder.Enabled = False
        t_treefolder.Location = New System.Drawing.Point(568, 70)
        t_treefolder.MaxLength = 214
        t_treefolder.Name = "t_treefolder"
        t_treefolder.Size = New System.Drawing.Size(86, 20)
        t_treefolder.TabIndex = 54
        t_treefolder.Text = ""
        '
        'bt_treefolder_change
        '
        bt_treefolder_change.BackColor = System.Drawing.Color.AliceBlue
        bt_treefolder_change.Cursor = System.Windows.Forms.Cursors.Hand
        bt_treefolder_change.Enabled = False
        bt_treefolder_change.Location = New System.Drawing.Point(650, 70)
        bt_treefolder_change.Name = "bt_treefolder_change"
        bt_treefolder_change.Size = New System.Drawing.Size(52, 20)
        bt_treefolder_change.TabIndex = 216
        bt_treefolder_change.Text = "Change"
        ToolTip_Long.SetToolTip(bt_treefolder_change, "Change the name of active or selected channel tree.")
        '
        'ListView_doublechannelerrors
        '
        ListView_doublechannelerrors.AllowColumnReorder = True
        ListView_doublechannelerrors.BackColor = System.Drawing.Color.MistyRose
        ListView_doublechannelerrors.FullRowSelect = True
        ListView_doublechannelerrors.GridLines = True
        ListView_doublechannelerrors.HideSelection = False
        ListView_doublechannelerrors.Location = New System.Drawing.Point(48, 112)
        ListView_doublechannelerrors.Name = "ListView_doublechannelerrors"
        ListView_doublechannelerrors.Size = New System.Drawing.Size(648, 192)
        ListView_doublechannelerrors.Sorting = System.Windows.Forms.SortOrder.Ascending
        ListView_doublechannelerrors.TabIndex = 250
        ListView_doublechannelerrors.TabStop = False
        ListView_doublechannelerrors.View = System.Windows.Forms.View.Details
        ListView_doublechannelerrors.Visible = False
        '
        'bt_ListView_doublechannelerrors
        '
        bt_ListView_doublechannelerrors.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_ListView_doublechannelerrors.Cursor = System.Windows.Forms.Cursors.Hand
        bt_ListView_doublechannelerrors.Enabled = False
        bt_ListView_doublechannelerrors.Location = New System.Drawing.Point(224, 312)
        bt_ListView_doublechannelerrors.Name = "bt_ListView_doublechannelerrors"
        bt_ListView_doublechannelerrors.Size = New System.Drawing.Size(136, 18)
        bt_ListView_doublechannelerrors.TabIndex = 63
        bt_ListView_doublechannelerrors.Text = "Show - Error List"
        ToolTip_Long.SetToolTip(bt_ListView_doublechannelerrors, "Switch between *Show Error List* and *Hide Error List*.")
        bt_ListView_doublechannelerrors.Visible = False
        '
        'bt_overwritenames
        '
        bt_overwritenames.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_overwritenames.Cursor = System.Windows.Forms.Cursors.Hand
        bt_overwritenames.Location = New System.Drawing.Point(280, 56)
        bt_overwritenames.Name = "bt_overwritenames"
        bt_overwritenames.Size = New System.Drawing.Size(96, 24)
        bt_overwritenames.TabIndex = 34
        bt_overwritenames.Text = "Overwrite name"
        ToolTip_Long.SetToolTip(bt_overwritenames, "Overwrite the names of channels with an extra ascii file (ProgDVB's *ChannelName" & _
                "Table.txt*).")
        '
        'bt_channellist_new
        '
        bt_channellist_new.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_channellist_new.Cursor = System.Windows.Forms.Cursors.Hand
        bt_channellist_new.Location = New System.Drawing.Point(336, 8)
        bt_channellist_new.Name = "bt_channellist_new"
        bt_channellist_new.Size = New System.Drawing.Size(40, 20)
        bt_channellist_new.TabIndex = 15
        bt_channellist_new.Text = "New"
        ToolTip_Long.SetToolTip(bt_channellist_new, "Reset and delete all channels in channel list and set the default values for head" & _
                "er infos.")
        '
        'bt_Delete_doublechannelerrors
        '
        bt_Delete_doublechannelerrors.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_Delete_doublechannelerrors.Cursor = System.Windows.Forms.Cursors.Hand
        bt_Delete_doublechannelerrors.Enabled = False
        bt_Delete_doublechannelerrors.Location = New System.Drawing.Point(376, 312)
        bt_Delete_doublechannelerrors.Name = "bt_Delete_doublechannelerrors"
        bt_Delete_doublechannelerrors.Size = New System.Drawing.Size(136, 18)
        bt_Delete_doublechannelerrors.TabIndex = 64
        bt_Delete_doublechannelerrors.Text = "Delete double channels"
        ToolTip_Long.SetToolTip(bt_Delete_doublechannelerrors, "Delete automatical all channels which are double in list")
        bt_Delete_doublechannelerrors.Visible = False
        '
        'l_dblChannelCheckbox
        '
        l_dblChannelCheckbox.Cursor = System.Windows.Forms.Cursors.Default
        l_dblChannelCheckbox.ForeColor = System.Drawing.SystemColors.ControlText
        l_dblChannelCheckbox.Location = New System.Drawing.Point(240, 329)
        l_dblChannelCheckbox.Name = "l_dblChannelCheckbox"
        l_dblChannelCheckbox.Size = New System.Drawing.Size(144, 12)
        l_dblChannelCheckbox.TabIndex = 253
        l_dblChannelCheckbox.Text = "Check for double channels"
        ToolTip_Long.SetToolTip(l_dblChannelCheckbox, "Check every time for double channels in list.")
        '
        'dblChannelCheckbox
        '
        dblChannelCheckbox.Location = New System.Drawing.Point(224, 329)
        dblChannelCheckbox.Name = "dblChannelCheckbox"
        dblChannelCheckbox.Size = New System.Drawing.Size(12, 12)
        dblChannelCheckbox.TabIndex = 65
        dblChannelCheckbox.Text = "double channel - Checkbox"
        ToolTip_Long.SetToolTip(dblChannelCheckbox, "Check every time for double channels in list.")
        '
        'bt_auto_no
        '
        bt_auto_no.AccessibleDescription = ""
        bt_auto_no.AccessibleName = ""
        bt_auto_no.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_auto_no.Cursor = System.Windows.Forms.Cursors.Hand
        bt_auto_no.ForeColor = System.Drawing.Color.RoyalBlue
        bt_auto_no.Location = New System.Drawing.Point(64, 90)
        bt_auto_no.Name = "bt_auto_no"
        bt_auto_no.Size = New System.Drawing.Size(16, 17)
        bt_auto_no.TabIndex = 61
        bt_auto_no.Text = "A"
        ToolTip_Long.SetToolTip(bt_auto_no, "Generate new automatic numbering of all channels as the list is sorted in this " & _
                "moment.")
        bt_auto_no.Visible = False
        '
        'ToolTip_Long
        '
        ToolTip_Long.AutoPopDelay = 10000
        ToolTip_Long.InitialDelay = 1000
        ToolTip_Long.ReshowDelay = 100
        ToolTip_Long.ShowAlways = True
        '
        'l_overwremptyvaluesCheckbox
        '
        l_overwremptyvaluesCheckbox.Cursor = System.Windows.Forms.Cursors.Default
        l_overwremptyvaluesCheckbox.Enabled = False
        l_overwremptyvaluesCheckbox.ForeColor = System.Drawing.SystemColors.ControlText
        l_overwremptyvaluesCheckbox.Location = New System.Drawing.Point(392, 329)
        l_overwremptyvaluesCheckbox.Name = "l_overwremptyvaluesCheckbox"
        l_overwremptyvaluesCheckbox.Size = New System.Drawing.Size(128, 12)
        l_overwremptyvaluesCheckbox.TabIndex = 255
        l_overwremptyvaluesCheckbox.Text = "Overwrite empty values"
        ToolTip_Long.SetToolTip(l_overwremptyvaluesCheckbox, "Overwrite empty values in channels on deleting double channels.")
        l_overwremptyvaluesCheckbox.Visible = False
        '
        'overwremptyvaluesCheckbox
        '
        overwremptyvaluesCheckbox.Enabled = False
        overwremptyvaluesCheckbox.Location = New System.Drawing.Point(376, 329)
        overwremptyvaluesCheckbox.Name = "overwremptyvaluesCheckbox"
        overwremptyvaluesCheckbox.Size = New System.Drawing.Size(12, 12)
        overwremptyvaluesCheckbox.TabIndex = 254
        overwremptyvaluesCheckbox.Text = "overwrite empty values on double channel - Checkbox"
        ToolTip_Long.SetToolTip(overwremptyvaluesCheckbox, "Overwrite empty values in channels on deleting double channels.")
        overwremptyvaluesCheckbox.Visible = False
        '
        'bt_VerConverterLabelTree
        '
        bt_VerConverterLabelTree.BackColor = System.Drawing.Color.LightGoldenrodYellow
        bt_VerConverterLabelTree.Cursor = System.Windows.Forms.Cursors.Hand
        bt_VerConverterLabelTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        bt_VerConverterLabelTree.ForeColor = System.Drawing.Color.RoyalBlue
        bt_VerConverterLabelTree.Location = New System.Drawing.Point(636, 16)
        bt_VerConverterLabelTree.Name = "bt_VerConverterLabelTree"
        bt_VerConverterLabelTree.Size = New System.Drawing.Size(68, 15)
        bt_VerConverterLabelTree.TabIndex = 201
        bt_VerConverterLabelTree.Text = "Vers.Converter"
        bt_VerConverterLabelTree.TextAlign = System.Drawing.ContentAlignment.TopCenter
        ToolTip_Long.SetToolTip(bt_VerConverterLabelTree, "Convert channellist and tree to ProgDVB version as you want")
        '
        'form_progedit
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(742, 545)
        Me.Controls.Add(bt_VerConverterLabelTree)
        Me.Controls.Add(GroupBox_Tree)
        Me.Controls.Add(bt_auto_no)
        Me.Controls.Add(bt_ListView_doublechannelerrors)
        Me.Controls.Add(bt_Delete_doublechannelerrors)
        Me.Controls.Add(dblChannelCheckbox)
        Me.Controls.Add(l_overwremptyvaluesCheckbox)
        Me.Controls.Add(overwremptyvaluesCheckbox)
        Me.Controls.Add(GroupBox_LngStreams)
        Me.Controls.Add(l_dblChannelCheckbox)
        Me.Controls.Add(ListView_doublechannelerrors)
        Me.Controls.Add(bt_channellist_new)
        Me.Controls.Add(bt_treefolder_new)
        Me.Controls.Add(bt_treefolder_add)
        Me.Controls.Add(bt_treefolder_change)
        Me.Controls.Add(bt_Explore_channeltree)
        Me.Controls.Add(t_FileName_channeltree)
        Me.Controls.Add(bt_Explore)
        Me.Controls.Add(bt_Open_channeltree)
        Me.Controls.Add(TreeView_ChannelTree)
        Me.Controls.Add(t_treefolder)
        Me.Controls.Add(t_FileName)
        Me.Controls.Add(l_treefolder)
        Me.Controls.Add(l_modestatus)
        Me.Controls.Add(bt_OpenExplore_channeltree)
        Me.Controls.Add(bt_SaveExplore_channeltree)
        Me.Controls.Add(bt_Save_channeltree)
        Me.Controls.Add(bt_left)
        Me.Controls.Add(bt_right)
        Me.Controls.Add(bt_down)
        Me.Controls.Add(bt_up)
        Me.Controls.Add(bt_help)
        Me.Controls.Add(bt_OpenExplore)
        Me.Controls.Add(bt_Open)
        Me.Controls.Add(bt_Manager_chanel_tree)
        Me.Controls.Add(bt_Import)
        Me.Controls.Add(bt_SaveExplore)
        Me.Controls.Add(bt_Save)
        Me.Controls.Add(bt_Selectall)
        Me.Controls.Add(Splitter1)
        Me.Controls.Add(listview_channel)
        Me.Controls.Add(l_selected_channels)
        Me.Controls.Add(listview_tree_channel_in)
        Me.Controls.Add(bt_overwritenames)
        Me.Controls.Add(l_channeltree)
        Me.Controls.Add(GroupBox_ChannelProperties)
        Me.Controls.Add(GroupBox_ChannelInfo)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(750, 579)
        Me.Name = "form_progedit"
        Me.Text = "ProgEdit - v 2.04 Channel Editor for ProgDVB and Neutrino - from © Nomad / Dark" & _
        "Fritz - 21.12.2007"
        GroupBox_ChannelProperties.ResumeLayout(False)
        GroupBox_LngStreams.ResumeLayout(False)
        GroupBox_Tree.ResumeLayout(False)
        GroupBox_ChannelInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
