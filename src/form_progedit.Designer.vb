Partial Public Class form_progedit
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(form_progedit))
        Me.GroupBox_ChannelProperties = New System.Windows.Forms.GroupBox()
        Me.t_Port = New System.Windows.Forms.TextBox()
        Me.l_Port = New System.Windows.Forms.Label()
        Me.t_MultiCast = New System.Windows.Forms.TextBox()
        Me.l_MultiCast = New System.Windows.Forms.Label()
        Me.t_Polar = New System.Windows.Forms.ComboBox()
        Me.l_channel = New System.Windows.Forms.Label()
        Me.p_d_red = New System.Windows.Forms.PictureBox()
        Me.p_d_green = New System.Windows.Forms.PictureBox()
        Me.p_r_red = New System.Windows.Forms.PictureBox()
        Me.p_r_green = New System.Windows.Forms.PictureBox()
        Me.p_v_red = New System.Windows.Forms.PictureBox()
        Me.p_v_green = New System.Windows.Forms.PictureBox()
        Me.p_unknown = New System.Windows.Forms.PictureBox()
        Me.t_ServiceStatus = New System.Windows.Forms.ComboBox()
        Me.l_ServiceStatus = New System.Windows.Forms.Label()
        Me.c_IsAdultChannel = New System.Windows.Forms.CheckBox()
        Me.t_PMTPID = New System.Windows.Forms.TextBox()
        Me.t_Action = New System.Windows.Forms.ComboBox()
        Me.l_Action = New System.Windows.Forms.Label()
        Me.c_IsAvcVideo = New System.Windows.Forms.CheckBox()
        Me.l_IsAvcVideo = New System.Windows.Forms.Label()
        Me.c_IsDVB_S2 = New System.Windows.Forms.CheckBox()
        Me.l_AdultChannel = New System.Windows.Forms.Label()
        Me.l_IsDVB_S2 = New System.Windows.Forms.Label()
        Me.t_searchstring = New System.Windows.Forms.TextBox()
        Me.t_Service_Type = New System.Windows.Forms.ComboBox()
        Me.l_Service_Type = New System.Windows.Forms.Label()
        Me.t_FEC = New System.Windows.Forms.ComboBox()
        Me.l_FEC = New System.Windows.Forms.Label()
        Me.t_PCRPID = New System.Windows.Forms.TextBox()
        Me.l_pcrpid = New System.Windows.Forms.Label()
        Me.l_SUBID = New System.Windows.Forms.Label()
        Me.t_DLLID = New System.Windows.Forms.TextBox()
        Me.l_DLLID = New System.Windows.Forms.Label()
        Me.t_TYPE = New System.Windows.Forms.TextBox()
        Me.l_TYPE = New System.Windows.Forms.Label()
        Me.t_SUBID = New System.Windows.Forms.TextBox()
        Me.l_cap2service = New System.Windows.Forms.Label()
        Me.c_icu = New System.Windows.Forms.CheckBox()
        Me.c_crypted = New System.Windows.Forms.CheckBox()
        Me.t_AC3PID = New System.Windows.Forms.TextBox()
        Me.l_ac3 = New System.Windows.Forms.Label()
        Me.bt_Search = New System.Windows.Forms.Button()
        Me.bt_next_result = New System.Windows.Forms.Button()
        Me.l_ttext = New System.Windows.Forms.Label()
        Me.bt_Add = New System.Windows.Forms.Button()
        Me.bt_Delete = New System.Windows.Forms.Button()
        Me.t_ttext = New System.Windows.Forms.TextBox()
        Me.t_VPID = New System.Windows.Forms.TextBox()
        Me.l_vpid = New System.Windows.Forms.Label()
        Me.t_chnum = New System.Windows.Forms.TextBox()
        Me.t_QAM = New System.Windows.Forms.TextBox()
        Me.l_qam = New System.Windows.Forms.Label()
        Me.t_SR = New System.Windows.Forms.TextBox()
        Me.l_symbrate = New System.Windows.Forms.Label()
        Me.t_ECMPID = New System.Windows.Forms.TextBox()
        Me.l_ecmpid = New System.Windows.Forms.Label()
        Me.l_pmtpid = New System.Windows.Forms.Label()
        Me.t_freq = New System.Windows.Forms.TextBox()
        Me.l_freq = New System.Windows.Forms.Label()
        Me.t_NID = New System.Windows.Forms.TextBox()
        Me.l_nid = New System.Windows.Forms.Label()
        Me.t_LNB = New System.Windows.Forms.TextBox()
        Me.l_lnb = New System.Windows.Forms.Label()
        Me.t_SatPos = New System.Windows.Forms.TextBox()
        Me.l_satpos = New System.Windows.Forms.Label()
        Me.t_SID = New System.Windows.Forms.TextBox()
        Me.l_sid = New System.Windows.Forms.Label()
        Me.t_TID = New System.Windows.Forms.TextBox()
        Me.l_tid = New System.Windows.Forms.Label()
        Me.bt_Modify = New System.Windows.Forms.Button()
        Me.t_net = New System.Windows.Forms.TextBox()
        Me.l_network = New System.Windows.Forms.Label()
        Me.t_serv = New System.Windows.Forms.TextBox()
        Me.l_service = New System.Windows.Forms.Label()
        Me.t_prov = New System.Windows.Forms.TextBox()
        Me.l_provider = New System.Windows.Forms.Label()
        Me.t_cap = New System.Windows.Forms.TextBox()
        Me.l_caption = New System.Windows.Forms.Label()
        Me.l_canupdate = New System.Windows.Forms.Label()
        Me.l_crypted = New System.Windows.Forms.Label()
        Me.l_DeviceInfos = New System.Windows.Forms.Label()
        Me.polar = New System.Windows.Forms.Label()
        Me.GroupBox_LngStreams = New System.Windows.Forms.GroupBox()
        Me.o_dvbBin = New System.Windows.Forms.RadioButton()
        Me.o_sub = New System.Windows.Forms.RadioButton()
        Me.t_apid_show = New System.Windows.Forms.TextBox()
        Me.t_CurAPID = New System.Windows.Forms.ComboBox()
        Me.o_AC3 = New System.Windows.Forms.RadioButton()
        Me.o_audio = New System.Windows.Forms.RadioButton()
        Me.l_CurAPID = New System.Windows.Forms.Label()
        Me.t_lngstreamcnt = New System.Windows.Forms.TextBox()
        Me.o_ttext = New System.Windows.Forms.RadioButton()
        Me.bt_Apply_lngstream = New System.Windows.Forms.Button()
        Me.l_apid = New System.Windows.Forms.Label()
        Me.t_apid = New System.Windows.Forms.TextBox()
        Me.t_ancpid = New System.Windows.Forms.TextBox()
        Me.t_cpid = New System.Windows.Forms.TextBox()
        Me.l_language = New System.Windows.Forms.Label()
        Me.t_lng = New System.Windows.Forms.TextBox()
        Me.l_subtype = New System.Windows.Forms.Label()
        Me.t_stype = New System.Windows.Forms.TextBox()
        Me.l_lngstreamtype = New System.Windows.Forms.Label()
        Me.t_LngStreams = New System.Windows.Forms.ComboBox()
        Me.o_CA = New System.Windows.Forms.RadioButton()
        Me.l_lngstreamcnt = New System.Windows.Forms.Label()
        Me.l_comppid = New System.Windows.Forms.Label()
        Me.l_ancpid = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog4 = New System.Windows.Forms.OpenFileDialog()
        Me.ImportFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog3 = New System.Windows.Forms.SaveFileDialog()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.bt_Selectall = New System.Windows.Forms.Button()
        Me.bt_OpenExplore = New System.Windows.Forms.Button()
        Me.bt_Open = New System.Windows.Forms.Button()
        Me.bt_Save = New System.Windows.Forms.Button()
        Me.bt_Manager_chanel_tree = New System.Windows.Forms.Button()
        Me.bt_help = New System.Windows.Forms.Button()
        Me.l_selected_channels = New System.Windows.Forms.Label()
        Me.bt_right = New System.Windows.Forms.Button()
        Me.bt_left = New System.Windows.Forms.Button()
        Me.bt_Explore_channeltree = New System.Windows.Forms.Button()
        Me.l_modestatus = New System.Windows.Forms.Label()
        Me.bt_treefolder_add = New System.Windows.Forms.Button()
        Me.GroupBox_Tree = New System.Windows.Forms.GroupBox()
        Me.b_ChanneltreeGenerator = New System.Windows.Forms.Button()
        Me.l_workstattime_Tree = New System.Windows.Forms.Label()
        Me.l_caption_Tree = New System.Windows.Forms.Label()
        Me.l_structure_changer_Tree = New System.Windows.Forms.Label()
        Me.l_struktversion_tree = New System.Windows.Forms.Label()
        Me.l_SizeID_Tree = New System.Windows.Forms.Label()
        Me.l_workstat_Tree = New System.Windows.Forms.Label()
        Me.l_ID_Tree = New System.Windows.Forms.Label()
        Me.l_headersize_tree = New System.Windows.Forms.Label()
        Me.l_structure_treeperchannel = New System.Windows.Forms.Label()
        Me.l_fileposition_Tree = New System.Windows.Forms.Label()
        Me.c_type_fav = New System.Windows.Forms.RadioButton()
        Me.c_type_dyn = New System.Windows.Forms.RadioButton()
        Me.ComboBox_Sort = New System.Windows.Forms.ComboBox()
        Me.ComboBox_Group = New System.Windows.Forms.ComboBox()
        Me.c_channeltype_Other = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.c_channeltype_Radio = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.c_channeltype_TV = New System.Windows.Forms.CheckBox()
        Me.l_type_TV = New System.Windows.Forms.Label()
        Me.c_localnumber_Tree = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.c_shownumber_Tree = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.c_deleterequest_Tree = New System.Windows.Forms.CheckBox()
        Me.la_sorttype_tree = New System.Windows.Forms.Label()
        Me.la_grouptype_tree = New System.Windows.Forms.Label()
        Me.la_caption_Tree = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.l_no_size_Tree = New System.Windows.Forms.Label()
        Me.l_structure_tree = New System.Windows.Forms.Label()
        Me.l_Version_Tree = New System.Windows.Forms.Label()
        Me.lbl_Items_Tree = New System.Windows.Forms.Label()
        Me.la_deleterequest_Tree = New System.Windows.Forms.Label()
        Me.la_channeltype_tree_Tree = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.la_type_tree_tree = New System.Windows.Forms.Label()
        Me.bt_up = New System.Windows.Forms.Button()
        Me.bt_down = New System.Windows.Forms.Button()
        Me.bt_SaveExplore = New System.Windows.Forms.Button()
        Me.l_treefolder = New System.Windows.Forms.Label()
        Me.bt_Import = New System.Windows.Forms.Button()
        Me.t_FileName = New System.Windows.Forms.TextBox()
        Me.bt_SaveExplore_channeltree = New System.Windows.Forms.Button()
        Me.listview_channel = New System.Windows.Forms.ListView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bt_Save_channeltree = New System.Windows.Forms.Button()
        Me.l_channeltree = New System.Windows.Forms.Label()
        Me.label_workstat = New System.Windows.Forms.Label()
        Me.l_workstattime = New System.Windows.Forms.Label()
        Me.l_no_size = New System.Windows.Forms.Label()
        Me.l_ID = New System.Windows.Forms.Label()
        Me.l_fileposition = New System.Windows.Forms.Label()
        Me.l_structure = New System.Windows.Forms.Label()
        Me.l_Version = New System.Windows.Forms.Label()
        Me.l_struktversion = New System.Windows.Forms.Label()
        Me.l_structure_changer = New System.Windows.Forms.Label()
        Me.lbl_Items = New System.Windows.Forms.Label()
        Me.l_workstat = New System.Windows.Forms.Label()
        Me.GroupBox_ChannelInfo = New System.Windows.Forms.GroupBox()
        Me.l_ProgDVB_Version = New System.Windows.Forms.Label()
        Me.l_SizeID = New System.Windows.Forms.Label()
        Me.l_headersize = New System.Windows.Forms.Label()
        Me.bt_VerConverterLabel = New System.Windows.Forms.Button()
        Me.bt_treefolder_new = New System.Windows.Forms.Button()
        Me.t_FileName_channeltree = New System.Windows.Forms.TextBox()
        Me.bt_OpenExplore_channeltree = New System.Windows.Forms.Button()
        Me.bt_Open_channeltree = New System.Windows.Forms.Button()
        Me.bt_Explore = New System.Windows.Forms.Button()
        Me.listview_tree_channel_in = New System.Windows.Forms.ListView()
        Me.TreeView_ChannelTree = New System.Windows.Forms.TreeView()
        Me.t_treefolder = New System.Windows.Forms.TextBox()
        Me.bt_treefolder_change = New System.Windows.Forms.Button()
        Me.ListView_doublechannelerrors = New System.Windows.Forms.ListView()
        Me.bt_ListView_doublechannelerrors = New System.Windows.Forms.Button()
        Me.bt_overwritenames = New System.Windows.Forms.Button()
        Me.bt_channellist_new = New System.Windows.Forms.Button()
        Me.bt_Delete_doublechannelerrors = New System.Windows.Forms.Button()
        Me.l_dblChannelCheckbox = New System.Windows.Forms.Label()
        Me.dblChannelCheckbox = New System.Windows.Forms.CheckBox()
        Me.bt_auto_no = New System.Windows.Forms.Button()
        Me.ToolTip_Long = New System.Windows.Forms.ToolTip(Me.components)
        Me.l_overwremptyvaluesCheckbox = New System.Windows.Forms.Label()
        Me.overwremptyvaluesCheckbox = New System.Windows.Forms.CheckBox()
        Me.bt_VerConverterLabelTree = New System.Windows.Forms.Button()
        Me.GroupBox_ChannelProperties.SuspendLayout()
        Me.GroupBox_LngStreams.SuspendLayout()
        Me.GroupBox_Tree.SuspendLayout()
        Me.GroupBox_ChannelInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_ChannelProperties
        '
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_Port)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_Port)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_MultiCast)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_MultiCast)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_Polar)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_channel)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_d_red)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_d_green)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_r_red)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_r_green)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_v_red)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_v_green)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.p_unknown)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_ServiceStatus)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_ServiceStatus)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.c_IsAdultChannel)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_PMTPID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_Action)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_Action)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.c_IsAvcVideo)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_IsAvcVideo)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.c_IsDVB_S2)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_AdultChannel)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_IsDVB_S2)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_searchstring)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_Service_Type)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_Service_Type)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_FEC)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_FEC)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_PCRPID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_pcrpid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_SUBID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_DLLID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_DLLID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_TYPE)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_TYPE)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_SUBID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_cap2service)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.c_icu)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.c_crypted)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_AC3PID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_ac3)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.bt_Search)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.bt_next_result)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_ttext)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.bt_Add)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.bt_Delete)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_ttext)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_VPID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_vpid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_chnum)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_QAM)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_qam)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_SR)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_symbrate)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_ECMPID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_ecmpid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_pmtpid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_freq)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_freq)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_NID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_nid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_LNB)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_lnb)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_SatPos)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_satpos)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_SID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_sid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_TID)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_tid)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.bt_Modify)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_net)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_network)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_serv)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_service)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_prov)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_provider)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.t_cap)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_caption)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_canupdate)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_crypted)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.l_DeviceInfos)
        Me.GroupBox_ChannelProperties.Controls.Add(Me.polar)
        Me.GroupBox_ChannelProperties.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox_ChannelProperties.Name = "GroupBox_ChannelProperties"
        Me.GroupBox_ChannelProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox_ChannelProperties.Size = New System.Drawing.Size(522, 206)
        Me.GroupBox_ChannelProperties.TabIndex = 0
        Me.GroupBox_ChannelProperties.TabStop = False
        Me.GroupBox_ChannelProperties.Text = "Channel properties"
        '
        't_Port
        '
        Me.t_Port.BackColor = System.Drawing.SystemColors.Window
        Me.t_Port.Location = New System.Drawing.Point(344, 152)
        Me.t_Port.MaxLength = 5
        Me.t_Port.Name = "t_Port"
        Me.t_Port.Size = New System.Drawing.Size(48, 20)
        Me.t_Port.TabIndex = 197
        Me.t_Port.Text = ""
        Me.t_Port.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_Port
        '
        Me.l_Port.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_Port.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_Port.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_Port.Location = New System.Drawing.Point(352, 136)
        Me.l_Port.Name = "l_Port"
        Me.l_Port.Size = New System.Drawing.Size(32, 16)
        Me.l_Port.TabIndex = 198
        Me.l_Port.Text = "Port"
        Me.l_Port.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_Port, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        't_MultiCast
        '
        Me.t_MultiCast.BackColor = System.Drawing.SystemColors.Window
        Me.t_MultiCast.Location = New System.Drawing.Point(240, 152)
        Me.t_MultiCast.MaxLength = 15
        Me.t_MultiCast.Name = "t_MultiCast"
        Me.t_MultiCast.Size = New System.Drawing.Size(104, 20)
        Me.t_MultiCast.TabIndex = 195
        Me.t_MultiCast.Text = ""
        Me.t_MultiCast.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_MultiCast
        '
        Me.l_MultiCast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_MultiCast.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_MultiCast.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_MultiCast.Location = New System.Drawing.Point(248, 136)
        Me.l_MultiCast.Name = "l_MultiCast"
        Me.l_MultiCast.Size = New System.Drawing.Size(88, 16)
        Me.l_MultiCast.TabIndex = 196
        Me.l_MultiCast.Text = "MultiCast"
        Me.l_MultiCast.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_MultiCast, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        't_Polar
        '
        Me.t_Polar.BackColor = System.Drawing.Color.OldLace
        Me.t_Polar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_Polar.DropDownWidth = 56
        Me.t_Polar.Items.AddRange(New Object() {"HORIZONTAL", "VERTICAL", "LEFT", "RIGHT", "UNKNOWN"})
        Me.t_Polar.Location = New System.Drawing.Point(144, 72)
        Me.t_Polar.Name = "t_Polar"
        Me.t_Polar.Size = New System.Drawing.Size(80, 21)
        Me.t_Polar.TabIndex = 96
        '
        'l_channel
        '
        Me.l_channel.AccessibleDescription = ""
        Me.l_channel.AccessibleName = ""
        Me.l_channel.BackColor = System.Drawing.SystemColors.Control
        Me.l_channel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_channel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_channel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_channel.Location = New System.Drawing.Point(32, 16)
        Me.l_channel.Name = "l_channel"
        Me.l_channel.Size = New System.Drawing.Size(56, 16)
        Me.l_channel.TabIndex = 0
        Me.l_channel.Text = "Channel#"
        Me.l_channel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_channel, "Click to select the mode for *enable/disable channel number* or *automatcial numb" & _
                "ering*." & Global.Microsoft.VisualBasic.ChrW(10) & "You can use it to automatic numbering" & _
                " of selected channels." & Global.Microsoft.VisualBasic.ChrW(10) & "In the field you can input the start number from where it will ascending" & _
                " the other channels.")
        '
        'p_d_red
        '
        Me.p_d_red.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_d_red.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_d_red.Image = CType(resources.GetObject("p_d_red.Image"), System.Drawing.Image)
        Me.p_d_red.Location = New System.Drawing.Point(8, 32)
        Me.p_d_red.Name = "p_d_red"
        Me.p_d_red.Size = New System.Drawing.Size(20, 20)
        Me.p_d_red.TabIndex = 194
        Me.p_d_red.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_d_red, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_d_red.Visible = False
        '
        'p_d_green
        '
        Me.p_d_green.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_d_green.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_d_green.Image = CType(resources.GetObject("p_d_green.Image"), System.Drawing.Image)
        Me.p_d_green.Location = New System.Drawing.Point(8, 32)
        Me.p_d_green.Name = "p_d_green"
        Me.p_d_green.Size = New System.Drawing.Size(20, 20)
        Me.p_d_green.TabIndex = 193
        Me.p_d_green.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_d_green, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_d_green.Visible = False
        '
        'p_r_red
        '
        Me.p_r_red.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_r_red.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_r_red.Image = CType(resources.GetObject("p_r_red.Image"), System.Drawing.Image)
        Me.p_r_red.Location = New System.Drawing.Point(8, 32)
        Me.p_r_red.Name = "p_r_red"
        Me.p_r_red.Size = New System.Drawing.Size(20, 20)
        Me.p_r_red.TabIndex = 192
        Me.p_r_red.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_r_red, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_r_red.Visible = False
        '
        'p_r_green
        '
        Me.p_r_green.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_r_green.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_r_green.Image = CType(resources.GetObject("p_r_green.Image"), System.Drawing.Image)
        Me.p_r_green.Location = New System.Drawing.Point(8, 32)
        Me.p_r_green.Name = "p_r_green"
        Me.p_r_green.Size = New System.Drawing.Size(20, 20)
        Me.p_r_green.TabIndex = 191
        Me.p_r_green.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_r_green, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_r_green.Visible = False
        '
        'p_v_red
        '
        Me.p_v_red.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_v_red.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_v_red.Image = CType(resources.GetObject("p_v_red.Image"), System.Drawing.Image)
        Me.p_v_red.Location = New System.Drawing.Point(8, 32)
        Me.p_v_red.Name = "p_v_red"
        Me.p_v_red.Size = New System.Drawing.Size(20, 20)
        Me.p_v_red.TabIndex = 190
        Me.p_v_red.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_v_red, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_v_red.Visible = False
        '
        'p_v_green
        '
        Me.p_v_green.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_v_green.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_v_green.Image = CType(resources.GetObject("p_v_green.Image"), System.Drawing.Image)
        Me.p_v_green.Location = New System.Drawing.Point(8, 32)
        Me.p_v_green.Name = "p_v_green"
        Me.p_v_green.Size = New System.Drawing.Size(20, 20)
        Me.p_v_green.TabIndex = 189
        Me.p_v_green.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_v_green, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_v_green.Visible = False
        '
        'p_unknown
        '
        Me.p_unknown.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.p_unknown.Cursor = System.Windows.Forms.Cursors.Default
        Me.p_unknown.Image = CType(resources.GetObject("p_unknown.Image"), System.Drawing.Image)
        Me.p_unknown.Location = New System.Drawing.Point(8, 32)
        Me.p_unknown.Name = "p_unknown"
        Me.p_unknown.Size = New System.Drawing.Size(20, 20)
        Me.p_unknown.TabIndex = 188
        Me.p_unknown.TabStop = False
        Me.ToolTip_Long.SetToolTip(Me.p_unknown, "This is picture is read only, and it is depending on:" & Global.Microsoft.VisualBasic.ChrW(10) & "*Video PID*, *Audio PID*, *" & _
                "Crypted*, and streamtypes with *CA*.")
        Me.p_unknown.Visible = False
        '
        't_ServiceStatus
        '
        Me.t_ServiceStatus.BackColor = System.Drawing.Color.OldLace
        Me.t_ServiceStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_ServiceStatus.DropDownWidth = 240
        Me.t_ServiceStatus.Enabled = False
        Me.t_ServiceStatus.Items.AddRange(New Object() {"VIDEO_FREE", "VIDEO_CRYPTED", "RADIO_FREE", "RADIO_CRYPTED", "DATA_FREE", "DATA_CRYPTED", "UNKNOWN"})
        Me.t_ServiceStatus.Location = New System.Drawing.Point(176, 144)
        Me.t_ServiceStatus.MaxDropDownItems = 10
        Me.t_ServiceStatus.Name = "t_ServiceStatus"
        Me.t_ServiceStatus.Size = New System.Drawing.Size(32, 21)
        Me.t_ServiceStatus.TabIndex = 78
        Me.t_ServiceStatus.Visible = False
        '
        'l_ServiceStatus
        '
        Me.l_ServiceStatus.AccessibleDescription = ""
        Me.l_ServiceStatus.AccessibleName = ""
        Me.l_ServiceStatus.BackColor = System.Drawing.SystemColors.Control
        Me.l_ServiceStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_ServiceStatus.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_ServiceStatus.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_ServiceStatus.Location = New System.Drawing.Point(8, 16)
        Me.l_ServiceStatus.Name = "l_ServiceStatus"
        Me.l_ServiceStatus.Size = New System.Drawing.Size(24, 16)
        Me.l_ServiceStatus.TabIndex = 187
        Me.l_ServiceStatus.Text = "Type"
        Me.l_ServiceStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip_Long.SetToolTip(Me.l_ServiceStatus, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        'c_IsAdultChannel
        '
        Me.c_IsAdultChannel.Location = New System.Drawing.Point(8, 124)
        Me.c_IsAdultChannel.Name = "c_IsAdultChannel"
        Me.c_IsAdultChannel.Size = New System.Drawing.Size(12, 12)
        Me.c_IsAdultChannel.TabIndex = 128
        Me.c_IsAdultChannel.Text = "IsAdultChannel"
        '
        't_PMTPID
        '
        Me.t_PMTPID.Location = New System.Drawing.Point(144, 112)
        Me.t_PMTPID.MaxLength = 5
        Me.t_PMTPID.Name = "t_PMTPID"
        Me.t_PMTPID.Size = New System.Drawing.Size(44, 20)
        Me.t_PMTPID.TabIndex = 130
        Me.t_PMTPID.Text = ""
        Me.t_PMTPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_Action
        '
        Me.t_Action.BackColor = System.Drawing.Color.OldLace
        Me.t_Action.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_Action.DropDownWidth = 80
        Me.t_Action.Items.AddRange(New Object() {"NULL", "ADD", "REPLACE", "REMOVE"})
        Me.t_Action.Location = New System.Drawing.Point(80, 154)
        Me.t_Action.Name = "t_Action"
        Me.t_Action.Size = New System.Drawing.Size(72, 21)
        Me.t_Action.TabIndex = 150
        '
        'l_Action
        '
        Me.l_Action.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_Action.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_Action.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_Action.Location = New System.Drawing.Point(76, 140)
        Me.l_Action.Name = "l_Action"
        Me.l_Action.Size = New System.Drawing.Size(80, 16)
        Me.l_Action.TabIndex = 0
        Me.l_Action.Text = "NeutrinoAction"
        Me.l_Action.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_Action, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        'c_IsAvcVideo
        '
        Me.c_IsAvcVideo.Location = New System.Drawing.Point(8, 110)
        Me.c_IsAvcVideo.Name = "c_IsAvcVideo"
        Me.c_IsAvcVideo.Size = New System.Drawing.Size(12, 12)
        Me.c_IsAvcVideo.TabIndex = 124
        Me.c_IsAvcVideo.Text = "IsAvcVideo"
        '
        'l_IsAvcVideo
        '
        Me.l_IsAvcVideo.AccessibleDescription = ""
        Me.l_IsAvcVideo.AccessibleName = ""
        Me.l_IsAvcVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_IsAvcVideo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_IsAvcVideo.Location = New System.Drawing.Point(8, 109)
        Me.l_IsAvcVideo.Name = "l_IsAvcVideo"
        Me.l_IsAvcVideo.Size = New System.Drawing.Size(70, 16)
        Me.l_IsAvcVideo.TabIndex = 185
        Me.l_IsAvcVideo.Text = "H.264/AVC"
        Me.l_IsAvcVideo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.l_IsAvcVideo, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        'c_IsDVB_S2
        '
        Me.c_IsDVB_S2.Location = New System.Drawing.Point(84, 110)
        Me.c_IsDVB_S2.Name = "c_IsDVB_S2"
        Me.c_IsDVB_S2.Size = New System.Drawing.Size(12, 12)
        Me.c_IsDVB_S2.TabIndex = 126
        Me.c_IsDVB_S2.Text = "IsDVB_S2"
        '
        'l_AdultChannel
        '
        Me.l_AdultChannel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_AdultChannel.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_AdultChannel.Location = New System.Drawing.Point(8, 123)
        Me.l_AdultChannel.Name = "l_AdultChannel"
        Me.l_AdultChannel.Size = New System.Drawing.Size(109, 16)
        Me.l_AdultChannel.TabIndex = 181
        Me.l_AdultChannel.Text = "Adult Channel (Sex)"
        Me.l_AdultChannel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.l_AdultChannel, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        'l_IsDVB_S2
        '
        Me.l_IsDVB_S2.AccessibleDescription = ""
        Me.l_IsDVB_S2.AccessibleName = ""
        Me.l_IsDVB_S2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_IsDVB_S2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_IsDVB_S2.Location = New System.Drawing.Point(84, 109)
        Me.l_IsDVB_S2.Name = "l_IsDVB_S2"
        Me.l_IsDVB_S2.Size = New System.Drawing.Size(53, 16)
        Me.l_IsDVB_S2.TabIndex = 182
        Me.l_IsDVB_S2.Text = "DVB-S2"
        Me.l_IsDVB_S2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.l_IsDVB_S2, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        't_searchstring
        '
        Me.t_searchstring.Enabled = False
        Me.t_searchstring.Location = New System.Drawing.Point(8, 176)
        Me.t_searchstring.MaxLength = 128
        Me.t_searchstring.Name = "t_searchstring"
        Me.t_searchstring.Size = New System.Drawing.Size(232, 20)
        Me.t_searchstring.TabIndex = 160
        Me.t_searchstring.Text = ""
        '
        't_Service_Type
        '
        Me.t_Service_Type.BackColor = System.Drawing.Color.OldLace
        Me.t_Service_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_Service_Type.DropDownWidth = 240
        Me.t_Service_Type.Items.AddRange(New Object() {"RESERVED", "DIGITAL_TELEVISION_SERVICE", "DIGITAL_RADIO_SOUND_SERVICE", "TELETEXT_SERVICE", "NVOD_REFERENCE_SERVICE", "NVOD_TIME_SHIFTED_SERVICE", "MOSAIC_SERVICE", "PAL_CODED_SIGNAL", "SECAM_CODED_SIGNAL", "D_D2_MAC",
                "FM_RADIO", "NTSC_CODED_SIGNAL", "DATA_BROADCAST_SERVICE", "UNKNOWN_RESERVED_0013", "COMMON_INTERFACE_RESERVED", "RCS_MAP", "RCS_FLS", "DVB_MHP_SERVICE", "UNKNOWN_RESERVED_0018", "UNKNOWN_RESERVED_0019",
                "UNKNOWN_RESERVED_0020", "UNKNOWN_RESERVED_0021", "UNKNOWN_RESERVED_0022", "UNKNOWN_RESERVED_0023", "UNKNOWN_RESERVED_0024", "UNKNOWN_RESERVED_0025", "UNKNOWN_RESERVED_0026", "UNKNOWN_RESERVED_0027", "UNKNOWN_RESERVED_0028", "UNKNOWN_RESERVED_0029",
                "UNKNOWN_RESERVED_0030", "UNKNOWN_RESERVED_0031", "UNKNOWN_RESERVED_0032", "UNKNOWN_RESERVED_0033", "UNKNOWN_RESERVED_0034", "UNKNOWN_RESERVED_0035", "UNKNOWN_RESERVED_0036", "UNKNOWN_RESERVED_0037", "UNKNOWN_RESERVED_0038", "UNKNOWN_RESERVED_0039",
                "UNKNOWN_RESERVED_0040", "UNKNOWN_RESERVED_0041", "UNKNOWN_RESERVED_0042", "UNKNOWN_RESERVED_0043", "UNKNOWN_RESERVED_0044", "UNKNOWN_RESERVED_0045", "UNKNOWN_RESERVED_0046", "UNKNOWN_RESERVED_0047", "UNKNOWN_RESERVED_0048", "UNKNOWN_RESERVED_0049",
                "UNKNOWN_RESERVED_0050", "UNKNOWN_RESERVED_0051", "UNKNOWN_RESERVED_0052", "UNKNOWN_RESERVED_0053", "UNKNOWN_RESERVED_0054", "UNKNOWN_RESERVED_0055", "UNKNOWN_RESERVED_0056", "UNKNOWN_RESERVED_0057", "UNKNOWN_RESERVED_0058", "UNKNOWN_RESERVED_0059",
                "UNKNOWN_RESERVED_0060", "UNKNOWN_RESERVED_0061", "UNKNOWN_RESERVED_0062", "UNKNOWN_RESERVED_0063", "UNKNOWN_RESERVED_0064", "UNKNOWN_RESERVED_0065", "UNKNOWN_RESERVED_0066", "UNKNOWN_RESERVED_0067", "UNKNOWN_RESERVED_0068", "UNKNOWN_RESERVED_0069",
                "UNKNOWN_RESERVED_0070", "UNKNOWN_RESERVED_0071", "UNKNOWN_RESERVED_0072", "UNKNOWN_RESERVED_0073", "UNKNOWN_RESERVED_0074", "UNKNOWN_RESERVED_0075", "UNKNOWN_RESERVED_0076", "UNKNOWN_RESERVED_0077", "UNKNOWN_RESERVED_0078", "UNKNOWN_RESERVED_0079",
                "UNKNOWN_RESERVED_0080", "UNKNOWN_RESERVED_0081", "UNKNOWN_RESERVED_0082", "UNKNOWN_RESERVED_0083", "UNKNOWN_RESERVED_0084", "UNKNOWN_RESERVED_0085", "UNKNOWN_RESERVED_0086", "UNKNOWN_RESERVED_0087", "UNKNOWN_RESERVED_0088", "UNKNOWN_RESERVED_0089",
                "UNKNOWN_RESERVED_0090", "UNKNOWN_RESERVED_0091", "UNKNOWN_RESERVED_0092", "UNKNOWN_RESERVED_0093", "UNKNOWN_RESERVED_0094", "UNKNOWN_RESERVED_0095", "UNKNOWN_RESERVED_0096", "UNKNOWN_RESERVED_0097", "UNKNOWN_RESERVED_0098", "UNKNOWN_RESERVED_0099",
                "UNKNOWN_RESERVED_0100", "UNKNOWN_RESERVED_0101", "UNKNOWN_RESERVED_0102", "UNKNOWN_RESERVED_0103", "UNKNOWN_RESERVED_0104", "UNKNOWN_RESERVED_0105", "UNKNOWN_RESERVED_0106", "UNKNOWN_RESERVED_0107", "UNKNOWN_RESERVED_0108", "UNKNOWN_RESERVED_0109",
                "UNKNOWN_RESERVED_0110", "UNKNOWN_RESERVED_0111", "UNKNOWN_RESERVED_0112", "UNKNOWN_RESERVED_0113", "UNKNOWN_RESERVED_0114", "UNKNOWN_RESERVED_0115", "UNKNOWN_RESERVED_0116", "UNKNOWN_RESERVED_0117", "UNKNOWN_RESERVED_0118", "UNKNOWN_RESERVED_0119",
                "UNKNOWN_RESERVED_0120", "UNKNOWN_RESERVED_0121", "UNKNOWN_RESERVED_0122", "UNKNOWN_RESERVED_0123", "UNKNOWN_RESERVED_0124", "UNKNOWN_RESERVED_0125", "UNKNOWN_RESERVED_0126", "UNKNOWN_RESERVED_0127", "DOWNLOAD", "DOWNLOAD1",
                "DOWNLOAD2", "DOWNLOAD3", "DOWNLOAD4", "ZDF_DIGITEXT", "DATA", "PREMIERE_SPORT_INTERACTIVE", "DATA1", "KIOSQUE", "RADIO", "RADIO1"})
        Me.t_Service_Type.Location = New System.Drawing.Point(8, 154)
        Me.t_Service_Type.MaxDropDownItems = 10
        Me.t_Service_Type.Name = "t_Service_Type"
        Me.t_Service_Type.Size = New System.Drawing.Size(72, 21)
        Me.t_Service_Type.TabIndex = 148
        '
        'l_Service_Type
        '
        Me.l_Service_Type.AccessibleDescription = ""
        Me.l_Service_Type.AccessibleName = ""
        Me.l_Service_Type.BackColor = System.Drawing.SystemColors.Control
        Me.l_Service_Type.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_Service_Type.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_Service_Type.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_Service_Type.Location = New System.Drawing.Point(9, 140)
        Me.l_Service_Type.Name = "l_Service_Type"
        Me.l_Service_Type.Size = New System.Drawing.Size(68, 16)
        Me.l_Service_Type.TabIndex = 180
        Me.l_Service_Type.Text = "NeutrinoType"
        Me.l_Service_Type.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip_Long.SetToolTip(Me.l_Service_Type, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        't_FEC
        '
        Me.t_FEC.BackColor = System.Drawing.Color.OldLace
        Me.t_FEC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_FEC.DropDownWidth = 56
        Me.t_FEC.Items.AddRange(New Object() {"AUT", "1/2", "2/3", "3/4", "4/5", "5/6", "6/7", "7/8", "8/9", "9/10"})
        Me.t_FEC.Location = New System.Drawing.Point(288, 72)
        Me.t_FEC.Name = "t_FEC"
        Me.t_FEC.Size = New System.Drawing.Size(56, 21)
        Me.t_FEC.TabIndex = 101
        '
        'l_FEC
        '
        Me.l_FEC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_FEC.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_FEC.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_FEC.Location = New System.Drawing.Point(288, 56)
        Me.l_FEC.Name = "l_FEC"
        Me.l_FEC.Size = New System.Drawing.Size(40, 16)
        Me.l_FEC.TabIndex = 0
        Me.l_FEC.Text = "FEC"
        Me.l_FEC.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_FEC, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        't_PCRPID
        '
        Me.t_PCRPID.Location = New System.Drawing.Point(232, 112)
        Me.t_PCRPID.MaxLength = 5
        Me.t_PCRPID.Name = "t_PCRPID"
        Me.t_PCRPID.Size = New System.Drawing.Size(44, 20)
        Me.t_PCRPID.TabIndex = 134
        Me.t_PCRPID.Text = ""
        Me.t_PCRPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_pcrpid
        '
        Me.l_pcrpid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_pcrpid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_pcrpid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_pcrpid.Location = New System.Drawing.Point(236, 96)
        Me.l_pcrpid.Name = "l_pcrpid"
        Me.l_pcrpid.Size = New System.Drawing.Size(42, 16)
        Me.l_pcrpid.TabIndex = 177
        Me.l_pcrpid.Text = "PCRPID"
        Me.l_pcrpid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_pcrpid, "If you have select multiple channels, then you can enable/disable the field." & Global.Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to th" & _
                "e value of the field.")
        '
        'l_SUBID
        '
        Me.l_SUBID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_SUBID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_SUBID.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_SUBID.Location = New System.Drawing.Point(408, 132)
        Me.l_SUBID.Name = "l_SUBID"
        Me.l_SUBID.Size = New System.Drawing.Size(32, 16)
        Me.l_SUBID.TabIndex = 171
        Me.l_SUBID.Text = "SubID"
        Me.l_SUBID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub
End Class
