' Handlers on the program editor form that show, hide and follow a list of duplicate channels, and
' that change the version numbers written into the channel list and channel tree headers. The
' duplicate list holds 1-based channel numbers as item text. Both the toggle button and the
' checkbox copy its selection onto listview_channel and store the first selected number in ind.
' The checkbox fills the list through Check_channellist4Double and then reads DoubleAreInside to
' decide whether the list and its controls appear. The two version handlers share one pattern:
' show the active version, prompt, reject values below a floor, then write Header or HeaderTree
' plus the empty_m_Version fields, which are shown when the header value cannot be read.
Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " component designer generate code "

    'doublechannel
    'doublechannel

#End Region

    ''' <summary>
    ''' Toggles the error list together with its delete button and overwrite checkbox. When hiding,
    ''' it first carries the error list's selection over to the channel list.
    ''' </summary>
    Private Sub bt_ListView_doublechannelerrors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_ListView_doublechannelerrors.Click
        Dim doublechannelerrors_i As Integer
        If ListView_doublechannelerrors.Visible = True Then
            ListView_doublechannelerrors.Visible = False
            bt_ListView_doublechannelerrors.Text = "Show - Error List"
            bt_Delete_doublechannelerrors.Visible = False
            overwremptyvaluesCheckbox.Visible = False
            l_overwremptyvaluesCheckbox.Visible = False

            ' Error item text is a 1-based channel number, so 1 is subtracted to get the
            ' listview_channel index. ind receives the number of the first selected item, not an
            ' index.
            If ListView_doublechannelerrors.SelectedItems.Count > 0 Then
                ind = Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(0).Text)
                ' The channel list stays hidden while its selection is rebuilt and is shown again
                ' once the loop ends.
                listview_channel.Visible = False
                listview_channel.SelectedItems.Clear()
                For doublechannelerrors_i = 1 To ListView_doublechannelerrors.SelectedItems.Count
                    listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 1).Text) - 1).Selected = True
                Next
                listview_channel.Visible = True
                ' After the loop the counter is Count + 1, so counter - 2 points to the last
                ' selected item. For example, with 3 selections the loop exits at 4 and item index
                ' 2 is focused and scrolled into view.
                listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 2).Text) - 1).Focused() = True
                listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 2).Text) - 1).EnsureVisible()
            End If
            listview_channel.Focus()
        Else
            ListView_doublechannelerrors.Visible = True
            ' The caption shows how many duplicates are listed, for example "Hide - Error List
            ' (5)".
            bt_ListView_doublechannelerrors.Text = "Hide - Error List" & " (" & ListView_doublechannelerrors.Items.Count & ")"
            bt_Delete_doublechannelerrors.Visible = True
            overwremptyvaluesCheckbox.Visible = True
            l_overwremptyvaluesCheckbox.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Checking the box rebuilds the duplicate list and mirrors any selection onto the channel
    ''' list. Unchecking hides every duplicate control, including the toggle button itself.
    ''' </summary>
    Private Sub dblChannelCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dblChannelCheckbox.CheckedChanged
        Dim doublechannelerrors_i As Integer
        'insert into listview
        If dblChannelCheckbox.Checked Then
            ' The False argument is passed through to the scan unchanged. The selection check
            ' below assumes this call may leave items selected in the error list.
            Check_channellist4Double(False)
            'find first double
            If ListView_doublechannelerrors.SelectedItems.Count > 0 Then
                ind = Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(0).Text)
                listview_channel.Visible = False
                listview_channel.SelectedItems.Clear()
                For doublechannelerrors_i = 1 To ListView_doublechannelerrors.SelectedItems.Count
                    listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 1).Text) - 1).Selected = True
                Next
                listview_channel.Visible = True
                listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 2).Text) - 1).Focused() = True
                listview_channel.Items(Convert.ToInt32(ListView_doublechannelerrors.SelectedItems(doublechannelerrors_i - 2).Text) - 1).EnsureVisible()
            End If
            ' DoubleAreInside decides whether the controls are shown. With no duplicates found,
            ' even the toggle button is hidden.
            If Not DoubleAreInside Then
                ListView_doublechannelerrors.Visible = False
                bt_ListView_doublechannelerrors.Visible = False
                bt_ListView_doublechannelerrors.Text = "Show - Error List"
                bt_Delete_doublechannelerrors.Visible = False
                overwremptyvaluesCheckbox.Visible = False
                l_overwremptyvaluesCheckbox.Visible = False
            Else
                ListView_doublechannelerrors.Visible = True
                bt_ListView_doublechannelerrors.Visible = True
                bt_ListView_doublechannelerrors.Text = "Hide - Error List" & " (" & ListView_doublechannelerrors.Items.Count & ")"
                bt_Delete_doublechannelerrors.Visible = True
                overwremptyvaluesCheckbox.Visible = True
                l_overwremptyvaluesCheckbox.Visible = True
            End If
        Else
            ListView_doublechannelerrors.Visible = False
            bt_ListView_doublechannelerrors.Visible = False
            bt_ListView_doublechannelerrors.Text = "Show - Error List"
            bt_Delete_doublechannelerrors.Visible = False
            overwremptyvaluesCheckbox.Visible = False
            l_overwremptyvaluesCheckbox.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user retype the channel list version, which must be 113 or higher. Non-numeric
    ''' input is rejected by the later range check.
    ''' </summary>
    Private Sub l_struktversion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l_struktversion.Click
        ' Resume Next lets a failed read of Header.m_Version or of the label fall through to the
        ' Err.Number checks below instead of raising.
        On Error Resume Next
        Dim version_input As String
        Dim active_line As String
        ' A value that does not fit in Int32, or label text that is not numeric, raises an error
        ' here. Execution then resumes inside the Then block, where Err.Number is nonzero.
        If Convert.ToInt32(Header.m_Version) <> Int(l_Version.Text) Then
            If Err.Number = 0 Then
                l_Version.Text = Header.m_Version.ToString
                active_line = "Channel Version -> " & l_Version.Text & " <- is active" & vbLf
            Else
                active_line = "Channel Version -> " & Str(empty_m_Version) & " <- is active" & vbLf
            End If
        Else
            active_line = "Channel Version -> " & Str(empty_m_Version) & " <- is active" & vbLf
        End If
        ' The label's current text is offered as the default answer.
        version_input = InputBox(vbLf & "113 for ProgDVB 4.53 - 4.69" & vbLf & _
            "114 for ProgDVB 4.70 - 5.xx" & vbLf & active_line & _
            "Please input the new version setting:", "ProgEdit - Version Changer for channellist", l_Version.Text)
        ' A cancelled or empty prompt leaves the version untouched.
        If version_input = ("") Then
            Exit Sub
        End If

        version_input = Str2Int(version_input)
        'If version is smaller than 113 do errormessage and exit
        If Int(version_input) < 113 Then
            MsgBox("Your input : -> " & version_input & " <- is not valid." & vbLf & _
            "Only digits are allowed and must in minimum 113 or bigger !", MsgBoxStyle.Information, "ProgEdit - Version Changer for channellist")
            Exit Sub
        End If

        ' When an error has already been recorded, the header is still written, but still under
        ' Resume Next, so a failed write is skipped silently. When no error has been recorded,
        ' error trapping is switched off first, so a failed conversion raises to the caller.
        If Convert.ToInt32(Header.m_Version) > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                Header.m_Version = Convert.ToUInt32(version_input)
                l_Version.Text = version_input
                empty_m_Version = Int(version_input)
            Else
                Header.m_Version = Convert.ToUInt32(version_input)
                l_Version.Text = version_input
                empty_m_Version = Int(version_input)
            End If
        Else
            l_Version.Text = version_input
            empty_m_Version = Int(version_input)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the channel list version handler, but for the tree header, with a floor of 105.
    ''' It ends by redrawing the tree.
    ''' </summary>
    Private Sub l_struktversion_tree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles l_struktversion_tree.Click
        On Error Resume Next
        Dim version_input As String
        Dim active_line As String
        ' Int is used here instead of Convert.ToInt32, so an oversized UInt32 does not overflow.
        ' Only a missing HeaderTree or non-numeric label text leads to the error branch.
        If Int(HeaderTree.m_Version) <> Int(l_Version_Tree.Text) Then
            If Err.Number = 0 Then
                l_Version_Tree.Text = HeaderTree.m_Version.ToString
                active_line = "Channel Tree Version -> " & l_Version_Tree.Text & " <- is active" & vbLf
            Else
                active_line = "Channel Tree Version -> " & Str(empty_m_Version_Tree) & " <- is active" & vbLf
            End If
        Else
            active_line = "Channel Tree Version -> " & Str(empty_m_Version_Tree) & " <- is active" & vbLf
        End If
        version_input = InputBox(vbLf & "105 for ProgDVB 4.53 - 4.66" & vbLf & _
            "106 for ProgDVB 4.70 - 4.82" & vbLf & "107 for ProgDVB 4.83 - 5.xx" & vbLf & _
            active_line & "Please input the new version setting:", "ProgEdit - Version Changer for channellist.tree", l_Version_Tree.Text)
        If version_input = ("") Then
            Exit Sub
        End If

        version_input = Str2Int(version_input)
        'If version is smaller than 105 do errormessage and exit
        If Int(version_input) < 105 Then
            MsgBox("Your input : -> " & version_input & " <- is not valid." & vbLf & _
           "Only digits are allowed and must in minimum 105 or bigger !", MsgBoxStyle.Information, "ProgEdit - Version Changer for channellist.tree")
            Exit Sub
        End If

        If Int(HeaderTree.m_Version) > -1 Then
            If Err.Number = 0 Then
                On Error GoTo 0
                HeaderTree.m_Version = Convert.ToUInt32(version_input)
                l_Version_Tree.Text = version_input
                empty_m_Version_Tree = Int(version_input)
            Else
                HeaderTree.m_Version = Convert.ToUInt32(version_input)
                l_Version_Tree.Text = version_input
                empty_m_Version_Tree = Int(version_input)
            End If
        Else
            l_Version_Tree.Text = version_input
            empty_m_Version_Tree = Int(version_input)
        End If
        ' The tree is redrawn so that the new version is applied to the display. This happens on
        ' every path that reaches this line.
        DisplayTree(False)
    End Sub

End Class
