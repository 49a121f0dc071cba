Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports System.Text
Imports System.Xml
Imports System.IO

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Komponenten-Designer-generierter Code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(form_progedit))
        Me.t_LngStreams.Items.AddRange(New Object() {"Stream 1", "Stream 2", "Stream 3", "Stream 4", "Stream 5", "Stream 6", "Stream 7", "Stream 8", "Stream 9", "Stream 10", "Stream 11", "Stream 12", "Stream 13", "Stream 14", "Stream 15", "Stream 16", "Stream 17", "Stream 18", "Stream 19", "Stream 20", "Stream 21", "Stream 22", "Stream 23", "Stream 24", "Stream 25", "Stream 26", "Stream 27", "Stream 28", "Stream 29", "Stream 30", "Stream 31", "Stream 32", "Stream 33", "Stream 34", "Stream 35", "Stream 36", "Stream 37", "Stream 38", "Stream 39", "Stream 40"})
        Me.t_LngStreams.Location = New System.Drawing.Point(128, 40)
        Me.t_LngStreams.Name = "t_LngStreams"
        Me.t_LngStreams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_LngStreams.Size = New System.Drawing.Size(72, 21)
        Me.t_LngStreams.TabIndex = 147
        Me.o_CA.Location = New System.Drawing.Point(144, 64)
        Me.o_CA.Name = "o_CA"
        Me.o_CA.Size = New System.Drawing.Size(38, 16)
        Me.o_CA.TabIndex = 150
        Me.o_CA.Text = "CA"
        Me.l_lngstreamcnt.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_lngstreamcnt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_lngstreamcnt.Location = New System.Drawing.Point(6, 42)
        Me.l_lngstreamcnt.Name = "l_lngstreamcnt"
        Me.l_lngstreamcnt.Size = New System.Drawing.Size(73, 16)
        Me.l_lngstreamcnt.TabIndex = 0
        Me.l_lngstreamcnt.Text = "Stream Score:"
        Me.l_comppid.Location = New System.Drawing.Point(2, 130)
        Me.l_comppid.Name = "l_comppid"
        Me.l_comppid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_comppid.Size = New System.Drawing.Size(62, 16)
        Me.l_comppid.TabIndex = 0
        Me.l_comppid.Text = "Comp PID"
        Me.l_comppid.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.l_ancpid.Location = New System.Drawing.Point(2, 106)
        Me.l_ancpid.Name = "l_ancpid"
        Me.l_ancpid.Size = New System.Drawing.Size(62, 16)
        Me.l_ancpid.TabIndex = 0
        Me.l_ancpid.Text = "Anc PID"
        Me.l_ancpid.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.OpenFileDialog1.Filter = "ProgDVB Channel List (*.dat)|*.dat"
        Me.OpenFileDialog2.DefaultExt = "*.dat"
        Me.OpenFileDialog2.Filter = "ProgDVB Channel List (*.dat)|*.dat"
        Me.OpenFileDialog3.Filter = "ProgDVB Channel List Tree (*.tree)|*.tree|Neutrino (Bouqet) Channel List Tree (*." & _
    "xml)|*.xml"
        Me.OpenFileDialog4.DefaultExt = "*.txt"
        Me.OpenFileDialog4.FileName = "C:\Programme\ProgDVB\ChannelNameTable.txt"
        Me.OpenFileDialog4.Filter = "ProgDVB ChannelNameTable (*.txt)|*.txt|Neutrino Channel List (*.xml)|*.xml"
        Me.ImportFileDialog.DefaultExt = "*.dat"
        Me.ImportFileDialog.Filter = "ProgDVB Channel List (*.dat)|*.dat|Neutrino Channel List (*.xml)|*.xml|DVB bina" & _
    "ry Channel List (*.dvb)|*.dvb|SatcoDX Channel List (*.sdx)|*.sdx|DVB Dream Chan" & _
    "nel List (*.chl)|*.chl"
        Me.SaveFileDialog1.Filter = "ProgDVB Channel List (*.dat)|*.dat|Neutrino Channel List (*.xml)|*.xml|Free asci" & _
    "i (txt) file format for Channel List (*.txt)|*.txt|DVB Dream Channel List (*.chl" & _
    ")|*.chl"
        Me.SaveFileDialog3.Filter = "ProgDVB Channel List Tree (*.tree)|*.tree|Neutrino (Bouqet) Channel List Tree (*." & _
    "xml)|*.xml|Free ascii (txt) file format for Channel List Tree (*.txt)|*.txt"
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 545)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        Me.bt_Selectall.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Selectall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Selectall.Location = New System.Drawing.Point(8, 312)
        Me.bt_Selectall.Name = "bt_Selectall"
        Me.bt_Selectall.Size = New System.Drawing.Size(84, 18)
        Me.bt_Selectall.TabIndex = 62
        Me.bt_Selectall.Text = "Select All"
        Me.ToolTip_Long.SetToolTip(Me.bt_Selectall, "Select all channels which are in the list.")
        Me.bt_OpenExplore.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_OpenExplore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_OpenExplore.Location = New System.Drawing.Point(64, 56)
        Me.bt_OpenExplore.Name = "bt_OpenExplore"
        Me.bt_OpenExplore.Size = New System.Drawing.Size(32, 24)
        Me.bt_OpenExplore.TabIndex = 26
        Me.bt_OpenExplore.Text = "As"
        Me.ToolTip_Long.SetToolTip(Me.bt_OpenExplore, "Open channel list where you can select in a dialog box which channel list you wan" & _
    "t.")
        Me.bt_Open.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Open.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Open.Location = New System.Drawing.Point(8, 56)
        Me.bt_Open.Name = "bt_Open"
        Me.bt_Open.Size = New System.Drawing.Size(56, 24)
        Me.bt_Open.TabIndex = 24
        Me.bt_Open.Text = "Open"
        Me.ToolTip_Long.SetToolTip(Me.bt_Open, "Open channel list and use the name in the text box below.")
        Me.bt_Save.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Save.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Save.Location = New System.Drawing.Point(112, 56)
        Me.bt_Save.Name = "bt_Save"
        Me.bt_Save.Size = New System.Drawing.Size(56, 24)
        Me.bt_Save.TabIndex = 28
        Me.bt_Save.Text = "Save"
        Me.ToolTip_Long.SetToolTip(Me.bt_Save, "Save channel list and use the name in the text box below.")
        Me.bt_Manager_chanel_tree.AccessibleDescription = ""
        Me.bt_Manager_chanel_tree.AccessibleName = ""
        Me.bt_Manager_chanel_tree.BackColor = System.Drawing.Color.Khaki
        Me.bt_Manager_chanel_tree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Manager_chanel_tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.bt_Manager_chanel_tree.ForeColor = System.Drawing.Color.RoyalBlue
        Me.bt_Manager_chanel_tree.Location = New System.Drawing.Point(0, 0)
        Me.bt_Manager_chanel_tree.Name = "bt_Manager_chanel_tree"
        Me.bt_Manager_chanel_tree.Size = New System.Drawing.Size(48, 24)
        Me.bt_Manager_chanel_tree.TabIndex = 10
        Me.bt_Manager_chanel_tree.Text = "Mode:"
        Me.ToolTip_Long.SetToolTip(Me.bt_Manager_chanel_tree, "Change the display mode of *Channel Manager* or *Channel Tree Manager*")
        Me.bt_help.AccessibleDescription = ""
        Me.bt_help.AccessibleName = ""
        Me.bt_help.BackColor = System.Drawing.Color.LavenderBlush
        Me.bt_help.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_help.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_help.Location = New System.Drawing.Point(704, 0)
        Me.bt_help.Name = "bt_help"
        Me.bt_help.Size = New System.Drawing.Size(40, 20)
        Me.bt_help.TabIndex = 8
        Me.bt_help.Text = "Help"
        Me.ToolTip_Long.SetToolTip(Me.bt_help, "Show you the help file for ProgEdit")
        Me.l_selected_channels.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_selected_channels.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_selected_channels.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.l_selected_channels.Location = New System.Drawing.Point(96, 312)
        Me.l_selected_channels.Name = "l_selected_channels"
        Me.l_selected_channels.Size = New System.Drawing.Size(128, 16)
        Me.l_selected_channels.TabIndex = 0
        Me.l_selected_channels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_right.AccessibleDescription = ""
        Me.bt_right.AccessibleName = ""
        Me.bt_right.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_right.Enabled = False
        Me.bt_right.Image = CType(resources.GetObject("bt_right.Image"), System.Drawing.Image)
        Me.bt_right.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.bt_right.Location = New System.Drawing.Point(368, 232)
        Me.bt_right.Name = "bt_right"
        Me.bt_right.Size = New System.Drawing.Size(32, 32)
        Me.bt_right.TabIndex = 244
        Me.bt_left.AccessibleDescription = ""
        Me.bt_left.AccessibleName = ""
        Me.bt_left.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_left.Enabled = False
        Me.bt_left.Image = CType(resources.GetObject("bt_left.Image"), System.Drawing.Image)
        Me.bt_left.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_left.Location = New System.Drawing.Point(368, 272)
        Me.bt_left.Name = "bt_left"
        Me.bt_left.Size = New System.Drawing.Size(32, 32)
        Me.bt_left.TabIndex = 246
        Me.bt_Explore_channeltree.BackColor = System.Drawing.Color.AliceBlue
        Me.bt_Explore_channeltree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Explore_channeltree.Location = New System.Drawing.Point(712, 32)
        Me.bt_Explore_channeltree.Name = "bt_Explore_channeltree"
        Me.bt_Explore_channeltree.Size = New System.Drawing.Size(22, 20)
        Me.bt_Explore_channeltree.TabIndex = 204
        Me.bt_Explore_channeltree.Text = "..."
        Me.ToolTip_Long.SetToolTip(Me.bt_Explore_channeltree, "Click here to set the default file name for channel tree list.")
        Me.l_modestatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_modestatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_modestatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.l_modestatus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.l_modestatus.Location = New System.Drawing.Point(50, 6)
        Me.l_modestatus.Name = "l_modestatus"
        Me.l_modestatus.Size = New System.Drawing.Size(144, 16)
        Me.l_modestatus.TabIndex = 0
        Me.l_modestatus.Text = "Channel Manager"
        Me.l_modestatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_treefolder_add.BackColor = System.Drawing.Color.AliceBlue
        Me.bt_treefolder_add.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_treefolder_add.Enabled = False
        Me.bt_treefolder_add.Location = New System.Drawing.Point(702, 70)
        Me.bt_treefolder_add.Name = "bt_treefolder_add"
        Me.bt_treefolder_add.Size = New System.Drawing.Size(32, 20)
        Me.bt_treefolder_add.TabIndex = 218
        Me.bt_treefolder_add.Text = "Add"
        Me.ToolTip_Long.SetToolTip(Me.bt_treefolder_add, "Add a new channel tree below the active position.")
        Me.GroupBox_Tree.Controls.Add(Me.b_ChanneltreeGenerator)
        Me.GroupBox_Tree.Controls.Add(Me.l_workstattime_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_caption_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_structure_changer_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_struktversion_tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_SizeID_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_workstat_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_ID_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_headersize_tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_structure_treeperchannel)
        Me.GroupBox_Tree.Controls.Add(Me.l_fileposition_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.c_type_fav)
        Me.GroupBox_Tree.Controls.Add(Me.c_type_dyn)
        Me.GroupBox_Tree.Controls.Add(Me.ComboBox_Sort)
        Me.GroupBox_Tree.Controls.Add(Me.ComboBox_Group)
        Me.GroupBox_Tree.Controls.Add(Me.c_channeltype_Other)
        Me.GroupBox_Tree.Controls.Add(Me.Label5)
        Me.GroupBox_Tree.Controls.Add(Me.c_channeltype_Radio)
        Me.GroupBox_Tree.Controls.Add(Me.Label4)
        Me.GroupBox_Tree.Controls.Add(Me.c_channeltype_TV)
        Me.GroupBox_Tree.Controls.Add(Me.l_type_TV)
        Me.GroupBox_Tree.Controls.Add(Me.c_localnumber_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.Label3)
        Me.GroupBox_Tree.Controls.Add(Me.c_shownumber_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.Label2)
        Me.GroupBox_Tree.Controls.Add(Me.c_deleterequest_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.la_sorttype_tree)
        Me.GroupBox_Tree.Controls.Add(Me.la_grouptype_tree)
        Me.GroupBox_Tree.Controls.Add(Me.la_caption_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.Label1)
        Me.GroupBox_Tree.Controls.Add(Me.l_no_size_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_structure_tree)
        Me.GroupBox_Tree.Controls.Add(Me.l_Version_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.lbl_Items_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.la_deleterequest_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.la_channeltype_tree_Tree)
        Me.GroupBox_Tree.Controls.Add(Me.Label7)
        Me.GroupBox_Tree.Controls.Add(Me.Label6)
        Me.GroupBox_Tree.Controls.Add(Me.la_type_tree_tree)
        Me.GroupBox_Tree.Location = New System.Drawing.Point(528, 316)
        Me.GroupBox_Tree.Name = "GroupBox_Tree"
        Me.GroupBox_Tree.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.GroupBox_Tree.Size = New System.Drawing.Size(208, 226)
        Me.GroupBox_Tree.TabIndex = 248
        Me.GroupBox_Tree.TabStop = False
        Me.GroupBox_Tree.Text = "Header Tree Info"
        Me.b_ChanneltreeGenerator.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.b_ChanneltreeGenerator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.b_ChanneltreeGenerator.Enabled = False
        Me.b_ChanneltreeGenerator.Location = New System.Drawing.Point(16, 200)
        Me.b_ChanneltreeGenerator.Name = "b_ChanneltreeGenerator"
        Me.b_ChanneltreeGenerator.Size = New System.Drawing.Size(176, 20)
        Me.b_ChanneltreeGenerator.TabIndex = 270
        Me.b_ChanneltreeGenerator.Text = "Generate new Channellist Tree"
        Me.ToolTip_Long.SetToolTip(Me.b_ChanneltreeGenerator, "Modify all selected channels with the values of the active fields.")
        Me.l_workstattime_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_workstattime_Tree.ForeColor = System.Drawing.Color.Maroon
        Me.l_workstattime_Tree.Location = New System.Drawing.Point(136, 50)
        Me.l_workstattime_Tree.Name = "l_workstattime_Tree"
        Me.l_workstattime_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_workstattime_Tree.Size = New System.Drawing.Size(64, 12)
        Me.l_workstattime_Tree.TabIndex = 0
        Me.l_workstattime_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.l_caption_Tree.Location = New System.Drawing.Point(56, 60)
        Me.l_caption_Tree.Name = "l_caption_Tree"
        Me.l_caption_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_caption_Tree.Size = New System.Drawing.Size(144, 16)
        Me.l_caption_Tree.TabIndex = 0
        Me.l_structure_changer_Tree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_structure_changer_Tree.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_structure_changer_Tree.Location = New System.Drawing.Point(2, 36)
        Me.l_structure_changer_Tree.Name = "l_structure_changer_Tree"
        Me.l_structure_changer_Tree.Size = New System.Drawing.Size(55, 12)
        Me.l_structure_changer_Tree.TabIndex = 0
        Me.l_structure_changer_Tree.Text = ":Ch.Struct"
        Me.ToolTip_Long.SetToolTip(Me.l_structure_changer_Tree, "Here you can change the  *header structure* of channel tree list." & Global.Microsoft.VisualBasic.ChrW(10) & "This could be useful if you want to" & _
    " convert a old channel list tree to new one.")
        Me.l_struktversion_tree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_struktversion_tree.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_struktversion_tree.Location = New System.Drawing.Point(9, 12)
        Me.l_struktversion_tree.Name = "l_struktversion_tree"
        Me.l_struktversion_tree.Size = New System.Drawing.Size(48, 12)
        Me.l_struktversion_tree.TabIndex = 0
        Me.l_struktversion_tree.Text = ":Version"
        Me.ToolTip_Long.SetToolTip(Me.l_struktversion_tree, "Here you can change the  *header version* of channel tree list." & Global.Microsoft.VisualBasic.ChrW(10) & "This could be useful if you want to conv" & _
    "ert a old channel list tree to new one.")
        Me.l_SizeID_Tree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_SizeID_Tree.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_SizeID_Tree.Location = New System.Drawing.Point(9, 24)
        Me.l_SizeID_Tree.Name = "l_SizeID_Tree"
        Me.l_SizeID_Tree.Size = New System.Drawing.Size(48, 12)
        Me.l_SizeID_Tree.TabIndex = 0
        Me.l_SizeID_Tree.Text = ":Size"
        Me.ToolTip_Long.SetToolTip(Me.l_SizeID_Tree, "Here you can change the  *header size* of channel tree list." & Global.Microsoft.VisualBasic.ChrW(10) & "This could be useful if you want to con" & _
    "vert a old channel list tree to new one.")
        Me.l_workstat_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_workstat_Tree.ForeColor = System.Drawing.Color.Red
        Me.l_workstat_Tree.Location = New System.Drawing.Point(144, 36)
        Me.l_workstat_Tree.Name = "l_workstat_Tree"
        Me.l_workstat_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_workstat_Tree.Size = New System.Drawing.Size(56, 16)
        Me.l_workstat_Tree.TabIndex = 0
        Me.l_workstat_Tree.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.l_ID_Tree.Location = New System.Drawing.Point(96, 12)
        Me.l_ID_Tree.Name = "l_ID_Tree"
        Me.l_ID_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_ID_Tree.Size = New System.Drawing.Size(104, 12)
        Me.l_ID_Tree.TabIndex = 0
        Me.l_ID_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.l_headersize_tree.Location = New System.Drawing.Point(48, 24)
        Me.l_headersize_tree.Name = "l_headersize_tree"
        Me.l_headersize_tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_headersize_tree.Size = New System.Drawing.Size(40, 12)
        Me.l_headersize_tree.TabIndex = 0
        Me.l_headersize_tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.l_structure_treeperchannel.Location = New System.Drawing.Point(88, 36)
        Me.l_structure_treeperchannel.Name = "l_structure_treeperchannel"
        Me.l_structure_treeperchannel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_structure_treeperchannel.Size = New System.Drawing.Size(56, 12)
        Me.l_structure_treeperchannel.TabIndex = 269
        Me.l_fileposition_Tree.Location = New System.Drawing.Point(88, 48)
        Me.l_fileposition_Tree.Name = "l_fileposition_Tree"
        Me.l_fileposition_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_fileposition_Tree.Size = New System.Drawing.Size(56, 12)
        Me.l_fileposition_Tree.TabIndex = 0
        Me.c_type_fav.Checked = True
        Me.c_type_fav.Location = New System.Drawing.Point(177, 114)
        Me.c_type_fav.Name = "c_type_fav"
        Me.c_type_fav.Size = New System.Drawing.Size(12, 12)
        Me.c_type_fav.TabIndex = 258
        Me.c_type_fav.TabStop = True
        Me.c_type_dyn.Location = New System.Drawing.Point(112, 114)
        Me.c_type_dyn.Name = "c_type_dyn"
        Me.c_type_dyn.Size = New System.Drawing.Size(12, 12)
        Me.c_type_dyn.TabIndex = 256
        Me.ComboBox_Sort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Sort.Items.AddRange(New Object() {"Unsort", "Caption", "Number", "Type and caption"})
        Me.ComboBox_Sort.Location = New System.Drawing.Point(56, 176)
        Me.ComboBox_Sort.Name = "ComboBox_Sort"
        Me.ComboBox_Sort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_Sort.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox_Sort.TabIndex = 268
        Me.ComboBox_Group.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Group.Items.AddRange(New Object() {"Satellite name", "Network name", "Provider name", "Transponder", "None"})
        Me.ComboBox_Group.Location = New System.Drawing.Point(56, 152)
        Me.ComboBox_Group.Name = "ComboBox_Group"
        Me.ComboBox_Group.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox_Group.Size = New System.Drawing.Size(136, 21)
        Me.ComboBox_Group.TabIndex = 266
        Me.c_channeltype_Other.Location = New System.Drawing.Point(176, 136)
        Me.c_channeltype_Other.Name = "c_channeltype_Other"
        Me.c_channeltype_Other.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_channeltype_Other.Size = New System.Drawing.Size(12, 12)
        Me.c_channeltype_Other.TabIndex = 264
        Me.c_channeltype_Other.Text = "Request for delete on update:"
        Me.c_channeltype_Other.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label5.Location = New System.Drawing.Point(166, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(32, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Other"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.c_channeltype_Radio.Location = New System.Drawing.Point(132, 136)
        Me.c_channeltype_Radio.Name = "c_channeltype_Radio"
        Me.c_channeltype_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_channeltype_Radio.Size = New System.Drawing.Size(12, 12)
        Me.c_channeltype_Radio.TabIndex = 262
        Me.c_channeltype_Radio.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label4.Location = New System.Drawing.Point(122, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Radio"
        Me.c_channeltype_TV.Location = New System.Drawing.Point(89, 136)
        Me.c_channeltype_TV.Name = "c_channeltype_TV"
        Me.c_channeltype_TV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_channeltype_TV.Size = New System.Drawing.Size(12, 12)
        Me.c_channeltype_TV.TabIndex = 260
        Me.c_channeltype_TV.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.l_type_TV.Location = New System.Drawing.Point(81, 124)
        Me.l_type_TV.Name = "l_type_TV"
        Me.l_type_TV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_type_TV.Size = New System.Drawing.Size(24, 12)
        Me.l_type_TV.TabIndex = 0
        Me.l_type_TV.Text = "TV:"
        Me.l_type_TV.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.c_localnumber_Tree.Location = New System.Drawing.Point(176, 100)
        Me.c_localnumber_Tree.Name = "c_localnumber_Tree"
        Me.c_localnumber_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_localnumber_Tree.Size = New System.Drawing.Size(12, 12)
        Me.c_localnumber_Tree.TabIndex = 254
        Me.c_localnumber_Tree.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label3.Location = New System.Drawing.Point(12, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(160, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Local find my channel number"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.c_shownumber_Tree.Location = New System.Drawing.Point(176, 88)
        Me.c_shownumber_Tree.Name = "c_shownumber_Tree"
        Me.c_shownumber_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_shownumber_Tree.Size = New System.Drawing.Size(12, 12)
        Me.c_shownumber_Tree.TabIndex = 252
        Me.c_shownumber_Tree.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.Location = New System.Drawing.Point(11, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(160, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Show channel number"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.c_deleterequest_Tree.Location = New System.Drawing.Point(176, 76)
        Me.c_deleterequest_Tree.Name = "c_deleterequest_Tree"
        Me.c_deleterequest_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_deleterequest_Tree.Size = New System.Drawing.Size(12, 12)
        Me.c_deleterequest_Tree.TabIndex = 250
        Me.c_deleterequest_Tree.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.la_sorttype_tree.Location = New System.Drawing.Point(5, 178)
        Me.la_sorttype_tree.Name = "la_sorttype_tree"
        Me.la_sorttype_tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_sorttype_tree.Size = New System.Drawing.Size(52, 16)
        Me.la_sorttype_tree.TabIndex = 0
        Me.la_sorttype_tree.Text = "Sort by:"
        Me.la_sorttype_tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.la_grouptype_tree.Location = New System.Drawing.Point(2, 154)
        Me.la_grouptype_tree.Name = "la_grouptype_tree"
        Me.la_grouptype_tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_grouptype_tree.Size = New System.Drawing.Size(54, 16)
        Me.la_grouptype_tree.TabIndex = 0
        Me.la_grouptype_tree.Text = "Group by:"
        Me.la_grouptype_tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.la_caption_Tree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.la_caption_Tree.ForeColor = System.Drawing.Color.RoyalBlue
        Me.la_caption_Tree.Location = New System.Drawing.Point(9, 60)
        Me.la_caption_Tree.Name = "la_caption_Tree"
        Me.la_caption_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_caption_Tree.Size = New System.Drawing.Size(48, 12)
        Me.la_caption_Tree.TabIndex = 0
        Me.la_caption_Tree.Text = "Name:"
        Me.la_caption_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.la_caption_Tree, "Here you can change the  *name* of channel tree list.")
        Me.Label1.Location = New System.Drawing.Point(144, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Status:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.l_no_size_Tree.Location = New System.Drawing.Point(2, 48)
        Me.l_no_size_Tree.Name = "l_no_size_Tree"
        Me.l_no_size_Tree.Size = New System.Drawing.Size(55, 12)
        Me.l_no_size_Tree.TabIndex = 0
        Me.l_no_size_Tree.Text = ":Fold/Size"
        Me.l_structure_tree.Location = New System.Drawing.Point(48, 36)
        Me.l_structure_tree.Name = "l_structure_tree"
        Me.l_structure_tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_structure_tree.Size = New System.Drawing.Size(40, 12)
        Me.l_structure_tree.TabIndex = 0
        Me.l_structure_tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.l_Version_Tree.Location = New System.Drawing.Point(48, 12)
        Me.l_Version_Tree.Name = "l_Version_Tree"
        Me.l_Version_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_Version_Tree.Size = New System.Drawing.Size(40, 12)
        Me.l_Version_Tree.TabIndex = 0
        Me.l_Version_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbl_Items_Tree.Location = New System.Drawing.Point(48, 48)
        Me.lbl_Items_Tree.Name = "lbl_Items_Tree"
        Me.lbl_Items_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbl_Items_Tree.Size = New System.Drawing.Size(40, 12)
        Me.lbl_Items_Tree.TabIndex = 0
        Me.lbl_Items_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.la_deleterequest_Tree.Location = New System.Drawing.Point(4, 74)
        Me.la_deleterequest_Tree.Name = "la_deleterequest_Tree"
        Me.la_deleterequest_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_deleterequest_Tree.Size = New System.Drawing.Size(167, 14)
        Me.la_deleterequest_Tree.TabIndex = 0
        Me.la_deleterequest_Tree.Text = "Request for delete on update"
        Me.la_deleterequest_Tree.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.la_channeltype_tree_Tree.Location = New System.Drawing.Point(2, 134)
        Me.la_channeltype_tree_Tree.Name = "la_channeltype_tree_Tree"
        Me.la_channeltype_tree_Tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_channeltype_tree_Tree.Size = New System.Drawing.Size(86, 12)
        Me.la_channeltype_tree_Tree.TabIndex = 0
        Me.la_channeltype_tree_Tree.Text = "ChannelFilter:"
        Me.la_channeltype_tree_Tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label7.Location = New System.Drawing.Point(64, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(48, 14)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Dynamic"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label6.Location = New System.Drawing.Point(119, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(56, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Favorites"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.la_type_tree_tree.Location = New System.Drawing.Point(10, 112)
        Me.la_type_tree_tree.Name = "la_type_tree_tree"
        Me.la_type_tree_tree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.la_type_tree_tree.Size = New System.Drawing.Size(48, 14)
        Me.la_type_tree_tree.TabIndex = 0
        Me.la_type_tree_tree.Text = "Type:"
        Me.la_type_tree_tree.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.bt_up.AccessibleDescription = ""
        Me.bt_up.AccessibleName = ""
        Me.bt_up.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_up.Enabled = False
        Me.bt_up.Image = CType(resources.GetObject("bt_up.Image"), System.Drawing.Image)
        Me.bt_up.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_up.Location = New System.Drawing.Point(368, 120)
        Me.bt_up.Name = "bt_up"
        Me.bt_up.Size = New System.Drawing.Size(32, 32)
        Me.bt_up.TabIndex = 240
        Me.bt_down.AccessibleDescription = ""
        Me.bt_down.AccessibleName = ""
        Me.bt_down.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_down.Enabled = False
        Me.bt_down.Image = CType(resources.GetObject("bt_down.Image"), System.Drawing.Image)
        Me.bt_down.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.bt_down.Location = New System.Drawing.Point(368, 160)
        Me.bt_down.Name = "bt_down"
        Me.bt_down.Size = New System.Drawing.Size(32, 32)
        Me.bt_down.TabIndex = 242
        Me.bt_SaveExplore.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_SaveExplore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_SaveExplore.Location = New System.Drawing.Point(168, 56)
        Me.bt_SaveExplore.Name = "bt_SaveExplore"
        Me.bt_SaveExplore.Size = New System.Drawing.Size(32, 24)
        Me.bt_SaveExplore.TabIndex = 30
        Me.bt_SaveExplore.Text = "As"
        Me.ToolTip_Long.SetToolTip(Me.bt_SaveExplore, "Save channel list where you can select in a dialog box which channel list you wan" & _
    "t.")
        Me.l_treefolder.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_treefolder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_treefolder.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.l_treefolder.Location = New System.Drawing.Point(568, 58)
        Me.l_treefolder.Name = "l_treefolder"
        Me.l_treefolder.Size = New System.Drawing.Size(120, 16)
        Me.l_treefolder.TabIndex = 70
        Me.l_treefolder.Text = "Channellist folder"
        Me.l_treefolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bt_Import.AccessibleDescription = ""
        Me.bt_Import.AccessibleName = ""
        Me.bt_Import.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Import.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Import.Location = New System.Drawing.Point(224, 56)
        Me.bt_Import.Name = "bt_Import"
        Me.bt_Import.Size = New System.Drawing.Size(48, 24)
        Me.bt_Import.TabIndex = 32
        Me.bt_Import.Text = "Import"
        Me.ToolTip_Long.SetToolTip(Me.bt_Import, "Import a channel list (different file types) with help of dialog box.")
        Me.t_FileName.Location = New System.Drawing.Point(8, 32)
        Me.t_FileName.Name = "t_FileName"
        Me.t_FileName.Size = New System.Drawing.Size(376, 20)
        Me.t_FileName.TabIndex = 20
        Me.t_FileName.Text = "C:\Programme\ProgDVB\Channels\Channels.dat"
        Me.bt_SaveExplore_channeltree.BackColor = System.Drawing.Color.AliceBlue
        Me.bt_SaveExplore_channeltree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_SaveExplore_channeltree.Location = New System.Drawing.Point(528, 56)
        Me.bt_SaveExplore_channeltree.Name = "bt_SaveExplore_channeltree"
        Me.bt_SaveExplore_channeltree.Size = New System.Drawing.Size(32, 24)
        Me.bt_SaveExplore_channeltree.TabIndex = 212
        Me.bt_SaveExplore_channeltree.Text = "As"
        Me.ToolTip_Long.SetToolTip(Me.bt_SaveExplore_channeltree, "Save channel tree list where you can select in a dialog box which channel tree li" & _
    "st you want.")
        Me.listview_channel.AllowColumnReorder = True
        Me.listview_channel.FullRowSelect = True
        Me.listview_channel.GridLines = True
        Me.listview_channel.HideSelection = False
        Me.listview_channel.Location = New System.Drawing.Point(8, 88)
        Me.listview_channel.Name = "listview_channel"
        Me.listview_channel.Size = New System.Drawing.Size(352, 224)
        Me.listview_channel.SmallImageList = Me.ImageList1
        Me.listview_channel.TabIndex = 60
        Me.listview_channel.View = System.Windows.Forms.View.Details
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.bt_Save_channeltree.BackColor = System.Drawing.Color.AliceBlue
        Me.bt_Save_channeltree.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Save_channeltree.Location = New System.Drawing.Point(488, 56)
        Me.bt_Save_channeltree.Name = "bt_Save_channeltree"
        Me.bt_Save_channeltree.Size = New System.Drawing.Size(40, 24)
        Me.bt_Save_channeltree.TabIndex = 210
    End Sub

#End Region

End Class
