Imports System.Data.OleDb
Imports System.Math
Imports DShowNET

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

    Private Sub l_channel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_channel.Click
        ' Three-state cycle kept in t_chnum.Enabled plus the label text: disabled, then enabled
        ' "Channel#", then enabled "AutoCh#" (navy), then disabled "Channel#" again. The texts are
        ' compared literally, so changing a label string here breaks the cycle.
        If t_chnum.Enabled = False Then
            ' Leaving the disabled state always lands on plain "Channel#", whatever text the label
            ' showed before, so the cycle restarts from a known text.
            l_channel.Text = "Channel#"
            t_chnum.Enabled = True
            ' System colours restore the normal label look; only the AutoCh# state uses the navy
            ' and white pair.
            l_channel.BackColor = SystemColors.Control
            l_channel.ForeColor = SystemColors.Desktop
        ElseIf t_chnum.Enabled = True And l_channel.Text = "Channel#" Then
            ' t_chnum stays enabled in this state. Only the label text and colours mark the
            ' automatic mode, and the next branch tests the text to leave it.
            l_channel.Text = "AutoCh#"
            t_chnum.Enabled = True
            l_channel.BackColor = Color.Navy
            l_channel.ForeColor = Color.White
        ElseIf t_chnum.Enabled = True And l_channel.Text <> "Channel#" Then
            ' This branch takes any enabled state whose text is not exactly "Channel#", so AutoCh#
            ' and any other label text both end in the disabled state.
            l_channel.Text = "Channel#"
            t_chnum.Enabled = False
            l_channel.BackColor = SystemColors.Control
            l_channel.ForeColor = SystemColors.Desktop
        End If
    End Sub

    Private Sub l_cap2service_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_cap2service.Click
        ' The state lives only in the label text: off, then ">>>", then "<<<", then off. If the
        ' text is none of these three, no branch matches and clicks change nothing.
        If l_cap2service.Text = "Capt./Serv. off" Then
            ' Both active states share the navy background. Apart from the text, only the
            ' foreground colour tells them apart: yellow for >>> and gold for <<<.
            l_cap2service.BackColor = Color.Navy
            l_cap2service.ForeColor = Color.Yellow
            l_cap2service.Text = "Capt. >>> Serv."
        ElseIf l_cap2service.Text = "Capt. >>> Serv." Then
            l_cap2service.BackColor = Color.Navy
            l_cap2service.ForeColor = Color.Gold
            l_cap2service.Text = "Capt. <<< Serv."
        ElseIf l_cap2service.Text = "Capt. <<< Serv." Then
            ' Back to the system colours, the same look that l_caption_Click and l_service_Click
            ' restore when they reset this label.
            l_cap2service.BackColor = SystemColors.Control
            l_cap2service.ForeColor = SystemColors.Desktop
            l_cap2service.Text = "Capt./Serv. off"
        End If
    End Sub
    Private Sub l_caption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_caption.Click
        ' Toggles whether the caption box can be edited; the label handlers below do the same for
        ' their own field.
        If t_cap.Enabled = False Then
            ' Enabled is the only state kept. A disabled box keeps its text but cannot be edited.
            t_cap.Enabled = True
        Else
            t_cap.Enabled = False
        End If
        ' Toggling the caption field always resets the caption/service direction to off, whatever
        ' it was.
        l_cap2service.Text = "Capt./Serv. off"
        ' The colours are reset together with the text, so the label looks like the off state that
        ' l_cap2service_Click tests for by text alone.
        l_cap2service.BackColor = SystemColors.Control
        l_cap2service.ForeColor = SystemColors.Desktop
    End Sub
    ''' <summary>
    ''' Toggles t_serv the same way l_caption_Click toggles t_cap.
    ''' </summary>
    Private Sub l_service_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_service.Click
        If t_serv.Enabled = False Then
            t_serv.Enabled = True
        Else
            t_serv.Enabled = False
        End If
        ' Same reset as for the caption field.
        l_cap2service.Text = "Capt./Serv. off"
        l_cap2service.BackColor = SystemColors.Control
        l_cap2service.ForeColor = SystemColors.Desktop
    End Sub

    ''' <summary>
    ''' Plain toggles from here down to l_DLLID_Click: each label click flips only the Enabled flag
    ''' of its own box and touches no other control or stored value.
    ''' </summary>
    Private Sub l_provider_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_provider.Click
        If t_prov.Enabled = False Then
            t_prov.Enabled = True
        Else
            t_prov.Enabled = False
        End If
    End Sub

    Private Sub l_network_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_network.Click
        If t_net.Enabled = False Then
            t_net.Enabled = True
        Else
            t_net.Enabled = False
        End If
    End Sub

    Private Sub l_freq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_freq.Click
        If t_freq.Enabled = False Then
            t_freq.Enabled = True
        Else
            t_freq.Enabled = False
        End If
    End Sub

    Private Sub l_symbrate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_symbrate.Click
        If t_SR.Enabled = False Then
            t_SR.Enabled = True
        Else
            t_SR.Enabled = False
        End If
    End Sub

    Private Sub l_satpos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_satpos.Click
        If t_SatPos.Enabled = False Then
            t_SatPos.Enabled = True
        Else
            t_SatPos.Enabled = False
        End If
    End Sub

    Private Sub l_lnb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_lnb.Click
        If t_LNB.Enabled = False Then
            t_LNB.Enabled = True
        Else
            t_LNB.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The handler is named after the polar label but toggles t_Polar, a control with a
    ''' SelectedIndex that do_set_fields2default clears. The Handles clause, not the method name,
    ''' ties it to the click.
    ''' </summary>
    Private Sub polar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles polar.Click
        If t_Polar.Enabled = False Then
            t_Polar.Enabled = True
        Else
            t_Polar.Enabled = False
        End If
    End Sub

    Private Sub l_qam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_qam.Click
        If t_QAM.Enabled = False Then
            t_QAM.Enabled = True
        Else
            t_QAM.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' t_SUBID's own toggle also changes the state that l_DeviceInfos_Click reads. If all three
    ''' device boxes are disabled, clicking here enables only SUBID, and the next group click then
    ''' disables all three.
    ''' </summary>
    Private Sub l_SUBID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_SUBID.Click
        If t_SUBID.Enabled = False Then
            t_SUBID.Enabled = True
        Else
            t_SUBID.Enabled = False
        End If
    End Sub

    Private Sub l_TYPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_TYPE.Click
        If t_TYPE.Enabled = False Then
            t_TYPE.Enabled = True
        Else
            t_TYPE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Toggling DLLID alone changes nothing that l_DeviceInfos_Click reads, since that click tests
    ''' only t_SUBID.
    ''' </summary>
    Private Sub l_DLLID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_DLLID.Click
        If t_DLLID.Enabled = False Then
            t_DLLID.Enabled = True
        Else
            t_DLLID.Enabled = False
        End If
    End Sub

    Private Sub l_DeviceInfos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_DeviceInfos.Click
        ' All three device fields follow t_SUBID alone. If they were toggled apart through their
        ' own labels, this click sets all three to the opposite of t_SUBID and so brings them back
        ' in step.
        If t_SUBID.Enabled = False Then
            ' Worked case: SUBID disabled, TYPE and DLLID enabled. A group click takes this branch
            ' and enables all three, and a second click disables all three.
            t_SUBID.Enabled = True
            t_TYPE.Enabled = True
            t_DLLID.Enabled = True
        Else
            t_SUBID.Enabled = False
            t_TYPE.Enabled = False
            t_DLLID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Multicast and port each have only their own toggle, unlike the device fields, which also
    ''' share the group toggle above.
    ''' </summary>
    Private Sub l_MultiCast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_MultiCast.Click
        If t_MultiCast.Enabled = False Then
            t_MultiCast.Enabled = True
        Else
            t_MultiCast.Enabled = False
        End If
    End Sub

    Private Sub l_Port_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_Port.Click
        If t_Port.Enabled = False Then
            t_Port.Enabled = True
        Else
            t_Port.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' CommandExportChannelListTree finds a tree entry's channel by the stored SID, TID and NID
    ''' together, so these three boxes hold the values that matching depends on.
    ''' </summary>
    Private Sub l_sid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_sid.Click
        If t_SID.Enabled = False Then
            t_SID.Enabled = True
        Else
            t_SID.Enabled = False
        End If
    End Sub

    Private Sub l_nid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_nid.Click
        If t_NID.Enabled = False Then
            t_NID.Enabled = True
        Else
            t_NID.Enabled = False
        End If
    End Sub

    Private Sub l_tid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_tid.Click
        If t_TID.Enabled = False Then
            t_TID.Enabled = True
        Else
            t_TID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' t_FEC, like t_Polar and t_Action, is reset through SelectedIndex in do_set_fields2default.
    ''' This handler only switches whether it can be used.
    ''' </summary>
    Private Sub l_FEC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_FEC.Click
        If t_FEC.Enabled = False Then
            t_FEC.Enabled = True
        Else
            t_FEC.Enabled = False
        End If
    End Sub

    Private Sub l_Action_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_Action.Click
        If t_Action.Enabled = False Then
            t_Action.Enabled = True
        Else
            t_Action.Enabled = False
        End If
    End Sub

    Private Sub l_pmtpid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_pmtpid.Click
        If t_PMTPID.Enabled = False Then
            t_PMTPID.Enabled = True
        Else
            t_PMTPID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' t_VPID holds the value that do_check_ServiceStatus reads to decide video. Leaving the box
    ''' after an edit reruns that check through t_VPID_TextLeave.
    ''' </summary>
    Private Sub l_vpid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_vpid.Click
        If t_VPID.Enabled = False Then
            t_VPID.Enabled = True
        Else
            t_VPID.Enabled = False
        End If
    End Sub

    Private Sub l_pcrpid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_pcrpid.Click
        If t_PCRPID.Enabled = False Then
            t_PCRPID.Enabled = True
        Else
            t_PCRPID.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The method name says ac3pid, but Handles binds it to l_ac3. Renaming that label control
    ''' means updating this clause.
    ''' </summary>
    Private Sub l_ac3pid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_ac3.Click
        If t_AC3PID.Enabled = False Then
            t_AC3PID.Enabled = True
        Else
            t_AC3PID.Enabled = False
        End If
    End Sub
    Private Sub l_ecmpid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_ecmpid.Click
        If t_ECMPID.Enabled = False Then
            t_ECMPID.Enabled = True
        Else
            t_ECMPID.Enabled = False
        End If
    End Sub

    Private Sub l_ttext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_ttext.Click
        If t_ttext.Enabled = False Then
            t_ttext.Enabled = True
        Else
            t_ttext.Enabled = False
        End If
    End Sub
    Private Sub l_canupdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_canupdate.Click

        ' Only switches whether the checkbox can be edited; its checked value is left as it is.
        If c_icu.Enabled = False Then
            c_icu.Enabled = True
        Else
            c_icu.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Once enabled, each change of the checkbox fires c_crypted_CheckedChanged, which reclassifies
    ''' the service from the form's fields.
    ''' </summary>
    Private Sub l_crypted_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_crypted.Click
        If c_crypted.Enabled = False Then
            c_crypted.Enabled = True
        Else
            c_crypted.Enabled = False
        End If
    End Sub

    Private Sub l_IsAvcVideo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_IsAvcVideo.Click
        If c_IsAvcVideo.Enabled = False Then
            c_IsAvcVideo.Enabled = True
        Else
            c_IsAvcVideo.Enabled = False
        End If
    End Sub

    Private Sub l_IsDVB_S2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_IsDVB_S2.Click
        If c_IsDVB_S2.Enabled = False Then
            c_IsDVB_S2.Enabled = True
        Else
            c_IsDVB_S2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so Handles l_AdultChannel reaches the same label that the
    ''' method name spells l_adultChannel.
    ''' </summary>
    Private Sub l_adultChannel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_AdultChannel.Click
        If c_IsAdultChannel.Enabled = False Then
            c_IsAdultChannel.Enabled = True
        Else
            c_IsAdultChannel.Enabled = False
        End If
    End Sub


    Private Sub t_chnum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_chnum.KeyPress
        ' Keys.Return is 13, the carriage-return code Enter types, so this tests for Enter.
        ' Handled = True keeps the Return character from reaching the box. The chain runs chnum,
        ' cap, serv, prov, net, SatPos, LNB, freq, Polar, SR, FEC, SID, TID, NID, QAM, the five
        ' checkboxes, the PID fields, the device fields, MultiCast, Port and Action. A new field
        ' is linked in only by editing its predecessor's handler.
        If Asc(e.KeyChar) = Keys.Return Then
            t_cap.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_cap_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_cap.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_serv.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_serv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_serv.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_prov.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_prov_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_prov.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_net.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_net_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_net.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_SatPos.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_SatPos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_SatPos.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_LNB.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_LNB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_LNB.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_freq.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_freq_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_freq.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Enter from the frequency box lands on t_Polar, a selection control. Its own KeyPress
            ' handler moves on with the same key.
            t_Polar.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_Polar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_Polar.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_SR.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_SR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_SR.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_FEC.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_FEC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_FEC.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_SID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_SID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_SID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_TID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_TID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_TID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_NID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_NID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_NID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_QAM.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_QAM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_QAM.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' From the last text field the chain continues into the checkboxes, which handle Enter
            ' the same way.
            c_icu.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub c_icu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_icu.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Moving focus here does not change the box. CheckedChanged, and with it the status
            ' check, runs only when its checked state changes.
            c_crypted.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub c_crypted_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_crypted.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            c_IsAvcVideo.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub c_IsAvcVideo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_IsAvcVideo.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            c_IsDVB_S2.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub c_IsDVB_S2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_IsDVB_S2.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            c_IsAdultChannel.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub c_adultChannel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles c_IsAdultChannel.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Leaves the checkboxes for the PID fields.
            t_PMTPID.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_PMTPID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_PMTPID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Enter here leads into t_VPID, the one box in this chain whose Leave event does work.
            t_VPID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_VPID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_VPID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Moving focus away from t_VPID raises its Leave event. Pressing Enter here therefore
            ' reruns do_check_ServiceStatus with the typed video PID before the PCR box gets
            ' focus.
            t_PCRPID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_PCRPID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_PCRPID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_AC3PID.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_AC3PID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_AC3PID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ttext.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_ttext_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_ttext.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ECMPID.Select()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ECM is the last PID box; Enter moves on to the device fields.
    ''' </summary>
    Private Sub t_ECMPID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_ECMPID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_SUBID.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_SUBID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_SUBID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Enter walks the device fields SUBID, TYPE and DLLID in the same order as their label
            ' toggles.
            t_TYPE.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_TYPE_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_TYPE.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_DLLID.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_DLLID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_DLLID.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' After the device fields, Enter continues to the multicast and port boxes, which lie
            ' outside the device group toggle.
            t_MultiCast.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_Multicast_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_MultiCast.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_Port.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_Port_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_Port.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' t_Action is cleared through SelectedIndex in do_set_fields2default, so the chain's
            ' last field is a selection control.
            t_Action.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_Action_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_Action.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' End of the main chain: Enter on t_Action goes to the search box, not back to
            ' t_chnum.
            t_searchstring.Select()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' This is a separate chain for the language-stream panel: count box, stream list, the
    ''' stream-type option, then the PID and language boxes, ending on the apply button.
    ''' </summary>
    Private Sub t_lngstreamcnt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_lngstreamcnt.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' This step uses Focus instead of Select, and its Boolean result is ignored. If the
            ' list cannot take focus, Enter is still swallowed and focus stays where it was.
            t_LngStreams.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub t_LngStreams_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_LngStreams.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Only o_audio is reached from the list. do_set_fields2default checks it, so it is
            ' also the default stream type after a reset.
            o_audio.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub o_audio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_audio.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Every option button below also leads to t_ancpid, so Enter from any stream-type
            ' choice lands in the same field.
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The other option buttons are never reached from the list by Enter. Once one of them has
    ''' focus, though, Enter still goes to t_ancpid.
    ''' </summary>
    Private Sub o_AC3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_AC3.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub o_CA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_CA.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub o_ttext_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_ttext.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub o_sub_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_sub.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub o_dvbBin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles o_dvbBin.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_ancpid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_ancpid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_ancpid.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' From the stream type, the chain walks the boxes in a fixed order: ancpid, cpid,
            ' apid, stype, then lng.
            t_cpid.Select()
            e.Handled = True
        End If
    End Sub
    Private Sub t_cpid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_cpid.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_apid.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_apid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_apid.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_stype.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_stype_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_stype.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            t_lng.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub t_lng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles t_lng.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then
            ' Enter lands on the apply button but does not press it itself.
            bt_Apply_lngstream.Select()
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on KeyUp, so holding a key down triggers its action once, on release, rather than once
    ''' per auto-repeat.
    ''' </summary>
    Private Sub listview_channel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles listview_channel.KeyUp
        ' KeyData carries the modifier bits, so only a bare A selects all; Ctrl+A or Shift+A does
        ' not match here.
        If e.KeyData = Keys.A Then
            ' A bare A calls the select-all button's handler directly and passes this key event as
            ' its EventArgs; no button click is raised.
            bt_Selectall_Click(sender, e)
        ElseIf e.KeyData = Keys.D0 Then
            ' Key 0 has code 48 and maps to column 10, after the nine columns that keys 1 to 9
            ' reach.
            column_sorter(10)
            listview_channel.Focus()
        ElseIf e.KeyValue >= Keys.D1 And e.KeyData <= 58 Then
            ' Subtracting 48, the code of key 0, turns the digit key into its column. Key 3 has
            ' KeyData 51, so idx is 3. KeyData includes modifier bits, so Shift+3 exceeds 58 and
            ' skips this branch.
            Dim idx As Object = e.KeyData - 48
            ' column_sorter gets the same column number that key 0 passes as 10. Focus returns to
            ' the list afterwards so the user can keep typing shortcuts.
            column_sorter(idx)
            listview_channel.Focus()
        ElseIf e.KeyData = (Keys.Control Or Keys.X) Or e.KeyData = Keys.Delete Then
            ' Ctrl+X and Delete both run the delete handler. The parentheses make Control Or X one
            ' combined key value that KeyData must equal exactly.
            bt_Delete_Click(sender, e)
        ElseIf e.KeyData = (Keys.Control Or Keys.V) Or e.KeyData = Keys.Insert Then
            ' Ctrl+V and Insert both run the add button's handler, again passing this key event as
            ' the EventArgs.
            bt_Add_Click(sender, e)
        Else : e.Handled = False : Return 'no action
        End If
        ' Reached only after one of the shortcuts above ran.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Keeps only the ASCII digits in their order and drops everything else, signs and decimal
    ''' points included. For example "-12.5 dB" gives "125" and "007" stays "007". A string with no
    ''' digits, an empty string or Nothing gives "0". The result is still a String of any length,
    ''' not a number.
    ''' </summary>
    Function Str2Int(ByVal str_in As String)
        Dim Temp As String
        ' tmp holds one character from Mid as an Object; Asc reads that character's code.
        Dim tmp As Object
        ' Len(Nothing) is 0, so a Nothing input skips the loop and falls through to "0". Worked
        ' case: "12a3" keeps 1, 2 and 3 and gives "123".
        For i As Integer = 1 To Len(str_in)
            ' Mid counts from 1, which matches the loop bounds, so each character is visited
            ' exactly once.
            tmp = Mid(str_in, i, 1)
            ' Codes above 47 and below 58 are the characters 0 to 9.
            If Asc(tmp) > 47 And Asc(tmp) < 58 Then Temp = Temp & tmp
        Next i

        ' Temp starts as Nothing; the & above treats it as empty, and Len(Nothing) is 0.
        If Len(Temp) = 0 Then
            ' str_in is reused for the result. Because it is passed ByVal, the caller's string is
            ' unchanged.
            str_in = "0"
        Else
            str_in = Temp
        End If

        ' No return type is declared, so the String comes back as Object. do_check_ServiceStatus
        ' compares it with 0, which converts the digits to a number at run time, so "0" fails and
        ' "0012" passes.
        Return str_in

    End Function

End Class
