Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class form_progedit
#Region " Windows Form Designer generated code "

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets event handlers bind through Handles clauses. Assigning a different control
    ''' to one of these fields unhooks the handlers from the old control and hooks them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents la_channeltype_tree_Tree As System.Windows.Forms.Label
    ''' <summary>
    ''' Friend makes each of these controls reachable from any code in the same assembly, not only
    ''' from this form. Renaming, retyping or removing one can therefore break code outside this
    ''' class, as well as the Handles clauses inside it.
    ''' </summary>
    Friend WithEvents la_sorttype_tree As System.Windows.Forms.Label
    Friend WithEvents la_type_tree_tree As System.Windows.Forms.Label
    Friend WithEvents la_caption_Tree As System.Windows.Forms.Label
    Friend WithEvents l_workstat_Tree As System.Windows.Forms.Label
    Friend WithEvents l_caption_Tree As System.Windows.Forms.Label
    Friend WithEvents c_deleterequest_Tree As System.Windows.Forms.CheckBox
    Friend WithEvents la_deleterequest_Tree As System.Windows.Forms.Label
    Friend WithEvents lbl_Items_Tree As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents l_structure_changer_Tree As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' c_localnumber_Tree and c_shownumber_Tree are separate CheckBoxes with no built-in link
    ''' between them, so each can be checked or unchecked regardless of the other.
    ''' </summary>
    Friend WithEvents c_localnumber_Tree As System.Windows.Forms.CheckBox
    Friend WithEvents c_shownumber_Tree As System.Windows.Forms.CheckBox
    Friend WithEvents l_struktversion_tree As System.Windows.Forms.Label
    Friend WithEvents l_Version_Tree As System.Windows.Forms.Label
    Friend WithEvents l_type_TV As System.Windows.Forms.Label
    ''' <summary>
    ''' c_channeltype_TV, c_channeltype_Radio and c_channeltype_Other are CheckBoxes rather than
    ''' RadioButtons. Any combination of them can be checked at once, including none or all three.
    ''' </summary>
    Friend WithEvents c_channeltype_TV As System.Windows.Forms.CheckBox
    Friend WithEvents l_structure_tree As System.Windows.Forms.Label
    Friend WithEvents l_fileposition_Tree As System.Windows.Forms.Label
    Friend WithEvents c_channeltype_Radio As System.Windows.Forms.CheckBox
    Friend WithEvents l_ID_Tree As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents l_no_size_Tree As System.Windows.Forms.Label
    Friend WithEvents c_channeltype_Other As System.Windows.Forms.CheckBox
    Friend WithEvents l_workstattime_Tree As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' Controls placed inside a GroupBox take their Location relative to the box. Hiding or
    ''' disabling the box hides or disables every control in it as well.
    ''' </summary>
    Friend WithEvents GroupBox_Tree As System.Windows.Forms.GroupBox
    Friend WithEvents bt_treefolder_add As System.Windows.Forms.Button
    Friend WithEvents l_modestatus As System.Windows.Forms.Label
    Friend WithEvents bt_Explore_channeltree As System.Windows.Forms.Button
    ''' <summary>
    ''' When AutoCheck is on, RadioButtons that share one parent container uncheck each other
    ''' automatically. If c_type_fav and c_type_dyn share a parent, at most one of them can be
    ''' checked; in different containers they act independently.
    ''' </summary>
    Friend WithEvents c_type_fav As System.Windows.Forms.RadioButton
    Friend WithEvents c_type_dyn As System.Windows.Forms.RadioButton
    Friend WithEvents bt_left As System.Windows.Forms.Button
    Friend WithEvents bt_right As System.Windows.Forms.Button
    Friend WithEvents bt_Manager_chanel_tree As System.Windows.Forms.Button
    Friend WithEvents l_selected_channels As System.Windows.Forms.Label
    ''' <summary>
    ''' A Button's Click event also fires from the keyboard (Space or Enter while it has focus) and
    ''' from PerformClick. A handler therefore cannot assume a mouse click caused it.
    ''' </summary>
    Friend WithEvents bt_help As System.Windows.Forms.Button
    Friend WithEvents bt_Save As System.Windows.Forms.Button
    Friend WithEvents bt_Open As System.Windows.Forms.Button
    Friend WithEvents bt_OpenExplore As System.Windows.Forms.Button
    Friend WithEvents l_lngstreamtype As System.Windows.Forms.Label
    Friend WithEvents l_apid As System.Windows.Forms.Label
    Friend WithEvents l_comppid As System.Windows.Forms.Label
    Friend WithEvents l_ancpid As System.Windows.Forms.Label
    Friend WithEvents l_subtype As System.Windows.Forms.Label
    Friend WithEvents l_language As System.Windows.Forms.Label
    Friend WithEvents bt_Selectall As System.Windows.Forms.Button
    Friend WithEvents l_cap2service As System.Windows.Forms.Label
    Friend WithEvents bt_up As System.Windows.Forms.Button
    Friend WithEvents bt_down As System.Windows.Forms.Button
    Friend WithEvents t_AC3PID As System.Windows.Forms.TextBox
    Friend WithEvents bt_SaveExplore As System.Windows.Forms.Button
    Friend WithEvents l_ac3 As System.Windows.Forms.Label
    Friend WithEvents l_treefolder As System.Windows.Forms.Label
    Friend WithEvents l_symbrate As System.Windows.Forms.Label
    Friend WithEvents l_lnb As System.Windows.Forms.Label
    Friend WithEvents t_searchstring As System.Windows.Forms.TextBox
    Friend WithEvents bt_next_result As System.Windows.Forms.Button
    Friend WithEvents bt_Apply_lngstream As System.Windows.Forms.Button
    Friend WithEvents bt_Search As System.Windows.Forms.Button
    Friend WithEvents bt_Import As System.Windows.Forms.Button
    Friend WithEvents l_lngstreamcnt As System.Windows.Forms.Label
    Friend WithEvents t_FileName As System.Windows.Forms.TextBox
    Friend WithEvents l_canupdate As System.Windows.Forms.Label
    Friend WithEvents bt_SaveExplore_channeltree As System.Windows.Forms.Button
    Friend WithEvents l_crypted As System.Windows.Forms.Label
    Friend WithEvents l_ttext As System.Windows.Forms.Label
    ''' <summary>
    ''' In Details view a ListView shows its SubItems as columns. SubItems(0) is the item's own
    ''' text, so column n is read from SubItems(n); for example, the third column is SubItems(2).
    ''' </summary>
    Friend WithEvents listview_channel As System.Windows.Forms.ListView
    Friend WithEvents bt_Save_channeltree As System.Windows.Forms.Button
    Friend WithEvents l_vpid As System.Windows.Forms.Label
    Friend WithEvents l_ecmpid As System.Windows.Forms.Label
    Friend WithEvents l_pmtpid As System.Windows.Forms.Label
    Friend WithEvents l_channeltree As System.Windows.Forms.Label
    Friend WithEvents l_FEC As System.Windows.Forms.Label
    Friend WithEvents label_workstat As System.Windows.Forms.Label
    Friend WithEvents l_workstattime As System.Windows.Forms.Label
    Friend WithEvents l_tid As System.Windows.Forms.Label
    Friend WithEvents l_nid As System.Windows.Forms.Label
    Friend WithEvents l_no_size As System.Windows.Forms.Label
    Friend WithEvents l_sid As System.Windows.Forms.Label
    Friend WithEvents l_ID As System.Windows.Forms.Label
    Friend WithEvents l_qam As System.Windows.Forms.Label
    Friend WithEvents l_satpos As System.Windows.Forms.Label
    Friend WithEvents l_fileposition As System.Windows.Forms.Label
    Friend WithEvents l_structure As System.Windows.Forms.Label
    Friend WithEvents l_freq As System.Windows.Forms.Label
    Friend WithEvents l_Version As System.Windows.Forms.Label
    Friend WithEvents l_network As System.Windows.Forms.Label
    Friend WithEvents l_struktversion As System.Windows.Forms.Label
    Friend WithEvents l_provider As System.Windows.Forms.Label
    Friend WithEvents l_service As System.Windows.Forms.Label
    Friend WithEvents l_structure_changer As System.Windows.Forms.Label
    Friend WithEvents l_caption As System.Windows.Forms.Label
    Friend WithEvents lbl_Items As System.Windows.Forms.Label
    Friend WithEvents l_workstat As System.Windows.Forms.Label
    Friend WithEvents l_channel As System.Windows.Forms.Label
    Friend WithEvents bt_Modify As System.Windows.Forms.Button
    Friend WithEvents t_FileName_channeltree As System.Windows.Forms.TextBox
    Friend WithEvents bt_Delete As System.Windows.Forms.Button
    Friend WithEvents bt_OpenExplore_channeltree As System.Windows.Forms.Button
    Friend WithEvents bt_Open_channeltree As System.Windows.Forms.Button
    Friend WithEvents bt_Explore As System.Windows.Forms.Button
    Friend WithEvents t_NID As System.Windows.Forms.TextBox
    Friend WithEvents listview_tree_channel_in As System.Windows.Forms.ListView
    ''' <summary>
    ''' A TreeNode's Index is its position among its siblings only, not in the whole tree. An index
    ''' into TreeView_ChannelTree finds the same node again only when it is paired with that node's
    ''' parent collection.
    ''' </summary>
    Friend WithEvents TreeView_ChannelTree As System.Windows.Forms.TreeView
    Friend WithEvents t_treefolder As System.Windows.Forms.TextBox
    Friend WithEvents bt_Add As System.Windows.Forms.Button
    Friend WithEvents ComboBox_Group As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Sort As System.Windows.Forms.ComboBox
    Friend WithEvents bt_treefolder_change As System.Windows.Forms.Button
    ''' <summary>
    ''' A Splitter resizes the control docked just before it in the z-order. Its effect depends on
    ''' docking order, not on where the field appears in this list.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents bt_treefolder_new As System.Windows.Forms.Button
    ''' <summary>
    ''' With the default DropDown style, a ComboBox's Text can hold a value that is not among its
    ''' Items, and SelectedIndex is -1 in that case. So for t_CurAPID, t_Service_Type, t_FEC and the
    ''' other ComboBoxes, reading Text and reading SelectedItem can disagree.
    ''' </summary>
    Friend WithEvents t_CurAPID As System.Windows.Forms.ComboBox
    Friend WithEvents ListView_doublechannelerrors As System.Windows.Forms.ListView
    ''' <summary>
    ''' o_audio and the other o_ RadioButtons follow the same parent-container rule as c_type_fav
    ''' and c_type_dyn. Those in one container form a single group, where checking one unchecks the
    ''' rest.
    ''' </summary>
    Friend WithEvents o_audio As System.Windows.Forms.RadioButton
    Friend WithEvents bt_ListView_doublechannelerrors As System.Windows.Forms.Button
    Friend WithEvents t_SUBID As System.Windows.Forms.TextBox
    Friend WithEvents t_TYPE As System.Windows.Forms.TextBox
    Friend WithEvents o_sub As System.Windows.Forms.RadioButton
    Friend WithEvents t_DLLID As System.Windows.Forms.TextBox
    Friend WithEvents l_DLLID As System.Windows.Forms.Label
    Friend WithEvents l_TYPE As System.Windows.Forms.Label
    Friend WithEvents o_CA As System.Windows.Forms.RadioButton
    Friend WithEvents l_SUBID As System.Windows.Forms.Label
    Friend WithEvents t_PCRPID As System.Windows.Forms.TextBox
    Friend WithEvents l_pcrpid As System.Windows.Forms.Label
    Friend WithEvents o_AC3 As System.Windows.Forms.RadioButton
    Friend WithEvents l_structure_treeperchannel As System.Windows.Forms.Label
    Friend WithEvents bt_overwritenames As System.Windows.Forms.Button
    Friend WithEvents l_headersize As System.Windows.Forms.Label
    Friend WithEvents o_ttext As System.Windows.Forms.RadioButton
    Friend WithEvents l_SizeID As System.Windows.Forms.Label
    Friend WithEvents l_SizeID_Tree As System.Windows.Forms.Label
    Friend WithEvents l_headersize_tree As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBoxes such as t_lngstreamcnt and t_apid hold their value as a String. Under Option
    ''' Strict Off, an implicit numeric conversion of empty or non-numeric text compiles but throws
    ''' InvalidCastException at run time; for example, CInt("") fails where CInt("0") gives 0.
    ''' </summary>
    Friend WithEvents t_lngstreamcnt As System.Windows.Forms.TextBox
    Friend WithEvents t_apid_show As System.Windows.Forms.TextBox
    Friend WithEvents l_Service_Type As System.Windows.Forms.Label
    Friend WithEvents t_Service_Type As System.Windows.Forms.ComboBox
    Friend WithEvents t_apid As System.Windows.Forms.TextBox
    Friend WithEvents l_CurAPID As System.Windows.Forms.Label
    Friend WithEvents t_Action As System.Windows.Forms.ComboBox
    Friend WithEvents l_Action As System.Windows.Forms.Label
    Friend WithEvents t_ancpid As System.Windows.Forms.TextBox
    Friend WithEvents bt_channellist_new As System.Windows.Forms.Button
    Friend WithEvents bt_Delete_doublechannelerrors As System.Windows.Forms.Button
    ''' <summary>
    ''' CheckedChanged fires whenever Checked changes, including when code sets it. Handlers on
    ''' dblChannelCheckbox or overwremptyvaluesCheckbox also run during programmatic updates, not
    ''' only on user clicks.
    ''' </summary>
    Friend WithEvents dblChannelCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents t_cpid As System.Windows.Forms.TextBox
    Friend WithEvents l_dblChannelCheckbox As System.Windows.Forms.Label
    Friend WithEvents bt_auto_no As System.Windows.Forms.Button
    Friend WithEvents o_dvbBin As System.Windows.Forms.RadioButton
    Friend WithEvents t_lng As System.Windows.Forms.TextBox
    Friend WithEvents l_AdultChannel As System.Windows.Forms.Label
    Friend WithEvents l_IsDVB_S2 As System.Windows.Forms.Label
    Friend WithEvents l_IsAvcVideo As System.Windows.Forms.Label
    Friend WithEvents t_stype As System.Windows.Forms.TextBox
    Friend WithEvents c_crypted As System.Windows.Forms.CheckBox
    Friend WithEvents c_IsAvcVideo As System.Windows.Forms.CheckBox
    Friend WithEvents c_IsDVB_S2 As System.Windows.Forms.CheckBox
    Friend WithEvents t_FEC As System.Windows.Forms.ComboBox
    Friend WithEvents l_DeviceInfos As System.Windows.Forms.Label
    Friend WithEvents bt_VerConverterLabelTree As System.Windows.Forms.Button
    Friend WithEvents polar As System.Windows.Forms.Label
    Friend WithEvents t_ttext As System.Windows.Forms.TextBox
    Friend WithEvents l_overwremptyvaluesCheckbox As System.Windows.Forms.Label
    Friend WithEvents overwremptyvaluesCheckbox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The SaveFileDialog and OpenFileDialog components keep FileName after ShowDialog returns. A
    ''' later ShowDialog on the same dialog starts from the previous choice unless FileName is
    ''' reset. A chosen path should only be used when ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents SaveFileDialog3 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Controls refer to ImageList images by index or key. Removing or reordering images changes
    ''' which picture an index-based reference shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents t_ServiceStatus As System.Windows.Forms.ComboBox
    Friend WithEvents l_ServiceStatus As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents p_unknown As System.Windows.Forms.PictureBox
    Friend WithEvents p_v_green As System.Windows.Forms.PictureBox
    Friend WithEvents p_v_red As System.Windows.Forms.PictureBox
    Friend WithEvents ImportFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents p_r_green As System.Windows.Forms.PictureBox
    Friend WithEvents p_r_red As System.Windows.Forms.PictureBox
    Friend WithEvents p_d_green As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog4 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents p_d_red As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_LngStreams As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_ChannelProperties As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox_ChannelInfo As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Changing SelectedIndex or replacing Items from code raises SelectedIndexChanged just as a
    ''' user choice does. Handlers on t_LngStreams and the other ComboBoxes therefore also run while
    ''' code fills them.
    ''' </summary>
    Friend WithEvents t_LngStreams As System.Windows.Forms.ComboBox
    Friend WithEvents c_IsAdultChannel As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents t_Polar As System.Windows.Forms.ComboBox
    Friend WithEvents l_ProgDVB_Version As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents l_MultiCast As System.Windows.Forms.Label
    Friend WithEvents t_Port As System.Windows.Forms.TextBox
    Friend WithEvents l_Port As System.Windows.Forms.Label
    Friend WithEvents b_ChanneltreeGenerator As System.Windows.Forms.Button
    Friend WithEvents t_serv As System.Windows.Forms.TextBox
    Friend WithEvents bt_VerConverterLabel As System.Windows.Forms.Button
    Friend WithEvents la_grouptype_tree As System.Windows.Forms.Label
    Friend WithEvents t_cap As System.Windows.Forms.TextBox
    Friend WithEvents t_prov As System.Windows.Forms.TextBox
    Friend WithEvents t_net As System.Windows.Forms.TextBox
    Friend WithEvents t_LNB As System.Windows.Forms.TextBox
    Friend WithEvents t_SatPos As System.Windows.Forms.TextBox
    Friend WithEvents t_SID As System.Windows.Forms.TextBox
    Friend WithEvents t_VPID As System.Windows.Forms.TextBox
    Friend WithEvents t_TID As System.Windows.Forms.TextBox
    Friend WithEvents t_freq As System.Windows.Forms.TextBox
    Friend WithEvents t_ECMPID As System.Windows.Forms.TextBox
    Friend WithEvents t_PMTPID As System.Windows.Forms.TextBox
    Friend WithEvents t_chnum As System.Windows.Forms.TextBox
    Friend WithEvents t_QAM As System.Windows.Forms.TextBox
    Friend WithEvents t_SR As System.Windows.Forms.TextBox
    ''' <summary>
    ''' c_icu, like the other CheckBoxes here, reads Checked False on a freshly constructed form
    ''' until something sets it.
    ''' </summary>
    Friend WithEvents c_icu As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Container for the form's non-visual components. In the Windows Forms designer pattern,
    ''' disposing the form disposes this container and the components in it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

#Region "private declarations"
    ''' <summary>
    ''' Header and HeaderTree have distinct declared types. A value of one cannot simply be stored
    ''' in the other, so each field keeps its own state.
    ''' </summary>
    Private Header As TStorageFileHeader
    Private HeaderTree As TStorageTreeFileHeader
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until it is ReDim'd or
    ''' assigned. UBound or a For Each on one before that throws. ReDim without Preserve drops every
    ''' entry already held.
    ''' </summary>
    Private FilterItemList() As TStorageTreeFileHeader_FilterItemList
    ''' <summary>
    ''' ReDim Channel(n) creates n + 1 entries numbered 0 through n, so ReDim Channel(count - 1)
    ''' gives exactly count slots; with count = 3 the valid indexes are 0, 1 and 2. ReDim Preserve
    ''' keeps existing entries but can change only the last dimension.
    ''' </summary>
    Private Channel() As TChannelInfoStruct
    Private ChannelTree() As TChannelTreeInfoStruct
    ''' <summary>
    ''' ChannelError has its own element type, so its entries cannot be assigned into ChannelTree
    ''' directly, even where the fields look alike.
    ''' </summary>
    Private ChannelError() As TChannelTreeInfoStructErrror 'Double Channels
    ''' <summary>
    ''' Starts at 0 like every Integer field, which is also the first array index. On its own it
    ''' cannot tell "nothing chosen yet" from "first entry chosen".
    ''' </summary>
    Private ind As Integer
    Private ind_tree As Integer ' ind_tree ist der Index des aktuellen Items in TreeView_ChannelTree
    ''' <summary>
    ''' lvwColumnSorter and lvwColumnSorter_Error are separate fields, each Nothing until assigned.
    ''' A ListView sorts through a custom comparer only after its ListViewItemSorter property is
    ''' set. After the comparer's settings change, Sort must be called again before the new order
    ''' shows.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter
    Private lvwColumnSorter_Error As ListViewColumnSorter
    ''' <summary>
    ''' DontFillOut_Fields starts False. Any check of it that runs before code sets it takes the
    ''' False branch.
    ''' </summary>
    Private DontFillOut_Fields As Boolean
    Private search_pos As Integer
    Private TreeNode_delete As Boolean
    ''' <summary>
    ''' Starts as Nothing. The VB = operator treats Nothing like "", so a first comparison with an
    ''' empty search string counts as equal. .NET string methods called on Nothing throw.
    ''' </summary>
    Private t_old_searchstring As String
    'Für Time
    Private timer_start As Integer
    ''' <summary>
    ''' timer_start and timer_end start at 0. Their difference is an elapsed span only once both
    ''' have been set from the same clock. VB's default integer overflow checking throws
    ''' OverflowException if an Integer result passes 2,147,483,647.
    ''' </summary>
    Private timer_end As Integer

    ''' <summary>
    ''' Like every Boolean field, these flags start False until code sets them. So
    ''' nothing_has_been_changed reads False, and DoubleAreInside reads False, before any code has
    ''' touched them.
    ''' </summary>
    Private channellist2channeltree_different As Boolean   ' channel list 2 channeltree that they are different
    Private channellisttree_OK4loading As Boolean    ' channel list tree only load when it was convert
    Private DoubleAreInside As Boolean  ' Danger if true
    Private nothing_has_been_changed As Boolean ' if nothing has been changed

#End Region
#Region "Commandline declaration"
    ''' <summary>
    ''' ExportFieldActive is a Boolean, while the Start_ switches below are Short. It is read and
    ''' tested differently from them.
    ''' </summary>
    Private ExportFieldActive As Boolean
    ''' <summary>
    ''' The Start_ switches declared Short start at 0. Under Option Strict Off, assigning True to
    ''' one stores -1 and False stores 0. A test such as = 1 misses a value set from a Boolean,
    ''' while &lt;&gt; 0 catches both.
    ''' </summary>
    Private Start_CommandLineModus As Short
    ''' <summary>
    ''' The Start_ path strings start as Nothing. Len returns 0 and String.IsNullOrEmpty returns
    ''' True for Nothing, so either can test for "no path given" without throwing.
    ''' </summary>
    Private Start_ChannelListFile As String
    Private Start_ChannelListFileTree As String
    Private Start_ChannelListOverwriteFile As String
    Private Start_CheckDoubleChannels As Short
    Private Start_CheckServiceStatus As Short
    Private Start_CommandExport As Short
    Private Start_CommandExportChannelList As Short
    Private Start_CommandExportChannelListTree As Short
    Private Start_ExitAfterCommandLine As Short
    Private Start_ExportFile_ChannelList As String
    Private Start_ExportFile_ChannelListTree As String
    ''' <summary>
    ''' If Start_ExportSeparator stays Nothing, String.Join treats it as an empty separator. Joined
    ''' values then run together with nothing between them.
    ''' </summary>
    Private Start_ExportSeparator As String
#End Region
End Class
