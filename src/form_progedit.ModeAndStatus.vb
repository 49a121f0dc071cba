' Switches the editor form between a flat channel view and a channel-tree view, shows the work
' status, escapes text for XML, and adds up a tree file's size in bytes. stat_busy and stat_bad
' store timer_start, and stat_done reads the clock again to show the elapsed seconds, so a busy
' call must come before done. The open-tree button handler links these steps: it clears the header
' labels, shows busy, may ask the user to confirm, loads the tree, then rebuilds both views and
' reports OK or Error. Each status routine writes the same state to a main label pair and a _Tree
' label pair.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Vars "

#Region " Controls "

#End Region

#End Region

#End Region

    ''' <summary>
    ''' The caption of l_modestatus is the only mode state, so each call flips to the other mode.
    ''' Any caption other than "Channel Manager", including an empty one, falls to the Else branch
    ''' and selects "Channel Manager".
    ''' </summary>
    Public Function SetChannelMode()

        If l_modestatus.Text = "Channel Manager" Then
            l_modestatus.Text = "Channel Tree Manager"
            GroupBox_ChannelInfo.Visible = False
            GroupBox_LngStreams.Visible = False
            ' On a 1000-pixel-wide form the list becomes 602 wide in tree mode, and 976 wide when
            ' the flat mode restores it below.
            listview_channel.Width = Me.Width - 398
            TreeView_ChannelTree.Visible = True
            l_channeltree.Visible = True
            listview_tree_channel_in.Visible = True
            t_FileName_channeltree.Visible = True
            bt_Explore_channeltree.Visible = True
            bt_VerConverterLabelTree.Visible = True
            bt_Open_channeltree.Visible = True
            bt_OpenExplore_channeltree.Visible = True
            bt_Save_channeltree.Visible = True
            bt_SaveExplore_channeltree.Visible = True
            l_treefolder.Visible = True
            t_treefolder.Visible = True
            bt_treefolder_add.Visible = True
            bt_treefolder_change.Visible = True
            GroupBox_Tree.Visible = True
            bt_treefolder_new.Visible = True
            bt_up.Visible = True
            bt_down.Visible = True
            bt_left.Visible = True
            bt_right.Visible = True
        Else
            ' Flat mode reverses every visibility set in the tree branch, so a control added to
            ' one branch must also be added to the other.
            l_modestatus.Text = "Channel Manager"
            GroupBox_ChannelInfo.Visible = True
            GroupBox_LngStreams.Visible = True
            listview_channel.Width = Me.Width - 24
            TreeView_ChannelTree.Visible = False
            l_channeltree.Visible = False
            listview_tree_channel_in.Visible = False
            t_FileName_channeltree.Visible = False
            bt_Explore_channeltree.Visible = False
            bt_VerConverterLabelTree.Visible = False
            bt_Open_channeltree.Visible = False
            bt_OpenExplore_channeltree.Visible = False
            bt_Save_channeltree.Visible = False
            bt_SaveExplore_channeltree.Visible = False
            l_treefolder.Visible = False
            t_treefolder.Visible = False
            bt_treefolder_add.Visible = False
            bt_treefolder_change.Visible = False
            GroupBox_Tree.Visible = False
            bt_treefolder_new.Visible = False
            bt_up.Visible = False
            bt_down.Visible = False
            bt_left.Visible = False
            bt_right.Visible = False
        End If

    End Function

    ''' <summary>
    ''' Only &amp;, ', &lt;, &gt; and " (character codes 38, 39, 60, 62, 34) are replaced by XML entities;
    ''' every other character is copied unchanged, so "A&amp;B" becomes "A&amp;amp;B".
    ''' </summary>
    Public Function Str2Neutrino(ByVal str_in As String)
        Dim long_i As Integer
        Dim str1 As Object
        Dim str_out As String

        ' Mid is 1-based, so the loop visits the characters from 1 to Len. For an empty string Len
        ' is 0 and the loop body does not run.
        For long_i = 1 To Len(str_in)
            str1 = Mid(str_in, long_i, 1)
            ' Character codes that match none of the cases keep str1 as the original one-character
            ' string.
            Select Case Asc(str1)
                Case 38
                    str1 = "&amp;"
                Case 39
                    str1 = "&apos;"
                Case 60
                    str1 = "&lt;"
                Case 62
                    str1 = "&gt;"
                Case 34
                    str1 = "&quot;"
            End Select
            ' str_out starts as Nothing, which VB string concatenation treats as an empty string.
            str_out = str_out & str1
        Next long_i

        ' Empty input gives "0", not an empty string, so callers always get a non-empty result.
        If Len(str_out) = 0 Then
            Str2Neutrino = "0"
        Else
            Str2Neutrino = str_out
        End If

    End Function

    ''' <summary>
    ''' The result is the caller's starting value plus the header size plus, for each tree item, its
    ''' per-folder size and its per-channel size times its channel count. For example, a start of 0,
    ''' a header of 16, and one item with folder size 8, channel size 4 and 3 channels gives 16 + 8
    ''' + 12 = 36.
    ''' </summary>
    Public Function channeltree_FileLength_calc(ByVal filesize As Long)
        Dim long_i As Integer

        filesize = filesize + CInt(HeaderTree.m_HeaderSize)

        ' ChannelTree is read from index 1 up to m_ItemCount, so it must hold that many entries.
        ' An item count of 0 adds only the header.
        For long_i = 1 To CInt(HeaderTree.m_ItemCount)
            filesize = filesize + ChannelTree(long_i).m_StructSizePerFolder + _
                       (ChannelTree(long_i).m_StructSizePerChannel * ChannelTree(long_i).m_ChannelsCount)
        Next long_i

        Return filesize
    End Function

    ''' <summary>
    ''' Stores the start time that stat_done later subtracts, then shows an orange "Busy" on both
    ''' views.
    ''' </summary>
    Public Sub stat_busy()
        timer_start = timeGetTime()
        l_workstat.BackColor = System.Drawing.SystemColors.Control
        l_workstat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat.ForeColor = Color.Orange
        l_workstat.Text = "Busy"
        l_workstattime.Text = ""
        ' Refresh repaints the labels at once, so the status shows before a long task on the UI
        ' thread blocks the message loop.
        l_workstat.Refresh()
        l_workstattime.Refresh()

        l_workstat_Tree.BackColor = System.Drawing.SystemColors.Control
        l_workstat_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat_Tree.ForeColor = Color.Orange
        l_workstat_Tree.Text = "Busy"
        l_workstattime_Tree.Text = ""
        l_workstat_Tree.Refresh()
        l_workstattime_Tree.Refresh()
    End Sub

    ''' <summary>
    ''' Unlike stat_busy and stat_bad, this does not reset timer_start, so a later stat_done still
    ''' measures from the earlier busy call.
    ''' </summary>
    Public Sub stat_checkdouble()
        l_workstat.BackColor = System.Drawing.SystemColors.Control
        l_workstat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat.ForeColor = Color.Orange
        l_workstat.Text = "DblChk"
        l_workstattime.Text = ""
        l_workstat.Refresh()
        l_workstattime.Refresh()

        l_workstat_Tree.BackColor = System.Drawing.SystemColors.Control
        l_workstat_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat_Tree.ForeColor = Color.Orange
        l_workstat_Tree.Text = "DblChk"
        l_workstattime_Tree.Text = ""
        l_workstat_Tree.Refresh()
        l_workstattime_Tree.Refresh()
    End Sub

    Public Sub stat_bad()
        ' Resets the start time as stat_busy does, so a stat_done that follows an error measures
        ' from the error.
        timer_start = timeGetTime()
        l_workstat.BackColor = System.Drawing.SystemColors.Control
        l_workstat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat.ForeColor = Color.Red
        l_workstat.Text = "Error"
        l_workstattime.Text = ""
        l_workstat.Refresh()
        l_workstattime.Refresh()

        l_workstat_Tree.BackColor = System.Drawing.SystemColors.Control
        l_workstat_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat_Tree.ForeColor = Color.Red
        l_workstat_Tree.Text = "Error"
        l_workstattime_Tree.Text = ""
        l_workstat_Tree.Refresh()
        l_workstattime_Tree.Refresh()
    End Sub

    ''' <summary>
    ''' timeGetTime counts milliseconds, so a start of 5000 and an end of 6250 shows "1.25 sec". The
    ''' "OK" text uses a larger 9.75-point font than the other states.
    ''' </summary>
    Public Sub stat_done()
        l_workstat.BackColor = System.Drawing.SystemColors.Control
        l_workstat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat.ForeColor = Color.FromArgb(0, 192, 0)
        l_workstat.Text = "OK"
        timer_end = timeGetTime()
        l_workstattime.Text = ((timer_end - timer_start) / 1000) & " sec"

        l_workstat_Tree.BackColor = System.Drawing.SystemColors.Control
        l_workstat_Tree.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        l_workstat_Tree.ForeColor = Color.FromArgb(0, 192, 0)
        l_workstat_Tree.Text = "OK"
        ' The clock is read a second time, so the tree label can show a slightly larger time than
        ' the main label.
        timer_end = timeGetTime()
        l_workstattime_Tree.Text = ((timer_end - timer_start) / 1000) & " sec"
    End Sub

    Private Sub bt_help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_help.Click
        ' Opens the help file named here without choosing a topic.
        Help.ShowHelp(Me, "ProgEdit.chm")
    End Sub

    Private Sub bt_Open_channeltree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_Open_channeltree.Click
        ' Busy is set first, so the elapsed time shown later includes the time spent on the
        ' confirmation prompt.
        stat_busy()
        l_ID_Tree.Text = ""
        l_structure_tree.Text = ""
        l_Version_Tree.Text = ""
        l_headersize_tree.Text = ""
        l_ID_Tree.Refresh()
        l_structure_tree.Refresh()
        l_Version_Tree.Refresh()
        l_headersize_tree.Refresh()

        ' When this flag is False, the user must confirm. Answering No returns at once and leaves
        ' both status labels showing "Busy".
        If channellisttree_OK4loading = False Then
            Dim msgboxreply As Object
            msgboxreply = MsgBox("Maybe the channel list would not loaded or was modified." & Chr(10) & "I recommend to save the channel list before." & Chr(10) & "Do you really want to load channel list tree ?", MsgBoxStyle.YesNo, "ProgEdit - Open Channel List Tree - Warning")
            If msgboxreply = MsgBoxResult.No Then Exit Sub
        End If
        ' On success, the channel list is checked for duplicates, and the tree list is hidden
        ' while DisplayTree fills it, then shown and focused.
        If OpenChannelTree() = True Then
            Check_channellist4Double(False)
            listview_tree_channel_in.Hide()
            DisplayTree(False)
            listview_tree_channel_in.Show()
            listview_tree_channel_in.Focus()
            bt_Add.Enabled = True
            ' The guard makes sure the root node Nodes(0) exists before it is expanded.
            If CInt(HeaderTree.m_ItemCount) > 0 Then TreeView_ChannelTree.Nodes(0).Expand()
            Display(False)
            stat_done()
        Else
            ' On failure, the header labels stay empty and the status changes to "Error".
            MsgBox("Error while loading!")
            stat_bad()
        End If

    End Sub

End Class
