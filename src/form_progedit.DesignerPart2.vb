#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region "Imports Statements"

Imports System.IO
Imports System.String
Imports ProgEdit.ListViewSort
Imports System.ComponentModel
Imports System.Drawing.Color

#End Region

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        '
        'l_SUBID
        '
        Me.ToolTip_Long.SetToolTip(Me.l_SUBID, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_DLLID
        '
        Me.t_DLLID.Location = New System.Drawing.Point(464, 112)
        Me.t_DLLID.MaxLength = 8
        Me.t_DLLID.Name = "t_DLLID"
        Me.t_DLLID.Size = New System.Drawing.Size(48, 20)
        Me.t_DLLID.TabIndex = 143
        Me.t_DLLID.Text = ""
        '
        'l_DLLID
        '
        Me.l_DLLID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_DLLID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_DLLID.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_DLLID.Location = New System.Drawing.Point(464, 132)
        Me.l_DLLID.Name = "l_DLLID"
        Me.l_DLLID.Size = New System.Drawing.Size(48, 16)
        Me.l_DLLID.TabIndex = 176
        Me.l_DLLID.Text = "DLLID"
        Me.l_DLLID.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_DLLID, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_TYPE
        '
        Me.t_TYPE.Location = New System.Drawing.Point(440, 112)
        Me.t_TYPE.MaxLength = 5
        Me.t_TYPE.Name = "t_TYPE"
        Me.t_TYPE.Size = New System.Drawing.Size(24, 20)
        Me.t_TYPE.TabIndex = 142
        Me.t_TYPE.Text = ""
        Me.t_TYPE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_TYPE
        '
        Me.l_TYPE.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_TYPE.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_TYPE.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_TYPE.Location = New System.Drawing.Point(440, 132)
        Me.l_TYPE.Name = "l_TYPE"
        Me.l_TYPE.Size = New System.Drawing.Size(24, 16)
        Me.l_TYPE.TabIndex = 173
        Me.l_TYPE.Text = "Type"
        Me.l_TYPE.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_TYPE, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_SUBID
        '
        Me.t_SUBID.Location = New System.Drawing.Point(416, 112)
        Me.t_SUBID.MaxLength = 5
        Me.t_SUBID.Name = "t_SUBID"
        Me.t_SUBID.Size = New System.Drawing.Size(24, 20)
        Me.t_SUBID.TabIndex = 141
        Me.t_SUBID.Text = ""
        Me.t_SUBID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_cap2service
        '
        Me.l_cap2service.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.l_cap2service.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_cap2service.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_cap2service.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_cap2service.Location = New System.Drawing.Point(168, 16)
        Me.l_cap2service.Name = "l_cap2service"
        Me.l_cap2service.Size = New System.Drawing.Size(96, 14)
        Me.l_cap2service.TabIndex = 0
        Me.l_cap2service.Text = "Capt./Serv. off"
        Me.l_cap2service.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_cap2service, "Click to select the mode for *caption to service* and reverse." & Microsoft.VisualBasic.ChrW(10) & "You can use it to take the value(s) from *cap" & _
                "tion* to *service* and reverse." & Microsoft.VisualBasic.ChrW(10) & "You'll get" & Microsoft.VisualBasic.ChrW(10) & "    Capt./Serv. " & _
                "off ->" & Microsoft.VisualBasic.ChrW(32) & "normal mode" & Microsoft.VisualBasic.ChrW(10) & "    Capt. >> Serv.   -> take value from C" & _
                "aption to Service" & Microsoft.VisualBasic.ChrW(10) & "    Capt. << Serv.   -> take value from Service to Caption" & Microsoft.VisualBasic.ChrW(10) & "I" & _
                "f you have choose the direction then you can click on button *Modify*" & Microsoft.VisualBasic.ChrW(10) & "a" & _
                "nd then it would change it for all selected channels.")
        '
        'c_icu
        '
        Me.c_icu.Location = New System.Drawing.Point(8, 96)
        Me.c_icu.Name = "c_icu"
        Me.c_icu.Size = New System.Drawing.Size(12, 12)
        Me.c_icu.TabIndex = 120
        Me.c_icu.Text = "IsCanUpdate"
        '
        'c_crypted
        '
        Me.c_crypted.Location = New System.Drawing.Point(84, 96)
        Me.c_crypted.Name = "c_crypted"
        Me.c_crypted.Size = New System.Drawing.Size(12, 12)
        Me.c_crypted.TabIndex = 122
        Me.c_crypted.Text = "IsCrypted"
        '
        't_AC3PID
        '
        Me.t_AC3PID.Location = New System.Drawing.Point(276, 112)
        Me.t_AC3PID.MaxLength = 5
        Me.t_AC3PID.Name = "t_AC3PID"
        Me.t_AC3PID.Size = New System.Drawing.Size(44, 20)
        Me.t_AC3PID.TabIndex = 136
        Me.t_AC3PID.Text = ""
        Me.t_AC3PID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_ac3
        '
        Me.l_ac3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_ac3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_ac3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_ac3.Location = New System.Drawing.Point(278, 96)
        Me.l_ac3.Name = "l_ac3"
        Me.l_ac3.Size = New System.Drawing.Size(48, 16)
        Me.l_ac3.TabIndex = 0
        Me.l_ac3.Text = "AC3PID"
        Me.l_ac3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_ac3, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'bt_Search
        '
        Me.bt_Search.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Search.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Search.Enabled = False
        Me.bt_Search.Location = New System.Drawing.Point(240, 176)
        Me.bt_Search.Name = "bt_Search"
        Me.bt_Search.Size = New System.Drawing.Size(48, 20)
        Me.bt_Search.TabIndex = 162
        Me.bt_Search.Text = "Search"
        Me.ToolTip_Long.SetToolTip(Me.bt_Search, "Search in channel list for the value of the left field.")
        '
        'bt_next_result
        '
        Me.bt_next_result.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_next_result.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_next_result.Enabled = False
        Me.bt_next_result.Location = New System.Drawing.Point(288, 176)
        Me.bt_next_result.Name = "bt_next_result"
        Me.bt_next_result.Size = New System.Drawing.Size(80, 20)
        Me.bt_next_result.TabIndex = 164
        Me.bt_next_result.Text = "Search Again "
        Me.bt_next_result.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip_Long.SetToolTip(Me.bt_next_result, "Search next position in channel list where the value of the left field is.")
        '
        'l_ttext
        '
        Me.l_ttext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_ttext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_ttext.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_ttext.Location = New System.Drawing.Point(322, 96)
        Me.l_ttext.Name = "l_ttext"
        Me.l_ttext.Size = New System.Drawing.Size(45, 16)
        Me.l_ttext.TabIndex = 0
        Me.l_ttext.Text = "TXTPID"
        Me.l_ttext.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_ttext, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'bt_Add
        '
        Me.bt_Add.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Add.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Add.ForeColor = System.Drawing.Color.Blue
        Me.bt_Add.Location = New System.Drawing.Point(480, 176)
        Me.bt_Add.Name = "bt_Add"
        Me.bt_Add.Size = New System.Drawing.Size(32, 20)
        Me.bt_Add.TabIndex = 170
        Me.bt_Add.Text = "Add"
        Me.ToolTip_Long.SetToolTip(Me.bt_Add, "Add a channel to channel list with the values of the fields.")
        '
        'bt_Delete
        '
        Me.bt_Delete.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Delete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Delete.Enabled = False
        Me.bt_Delete.ForeColor = System.Drawing.Color.Red
        Me.bt_Delete.Location = New System.Drawing.Point(384, 176)
        Me.bt_Delete.Name = "bt_Delete"
        Me.bt_Delete.Size = New System.Drawing.Size(48, 20)
        Me.bt_Delete.TabIndex = 166
        Me.bt_Delete.Text = "Delete"
        Me.ToolTip_Long.SetToolTip(Me.bt_Delete, "Delete all selected channels from channel list.")
        '
        't_ttext
        '
        Me.t_ttext.Location = New System.Drawing.Point(320, 112)
        Me.t_ttext.MaxLength = 5
        Me.t_ttext.Name = "t_ttext"
        Me.t_ttext.Size = New System.Drawing.Size(44, 20)
        Me.t_ttext.TabIndex = 138
        Me.t_ttext.Text = ""
        Me.t_ttext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_VPID
        '
        Me.t_VPID.Location = New System.Drawing.Point(188, 112)
        Me.t_VPID.MaxLength = 5
        Me.t_VPID.Name = "t_VPID"
        Me.t_VPID.Size = New System.Drawing.Size(44, 20)
        Me.t_VPID.TabIndex = 132
        Me.t_VPID.Text = ""
        Me.t_VPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_vpid
        '
        Me.l_vpid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_vpid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_vpid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_vpid.Location = New System.Drawing.Point(184, 96)
        Me.l_vpid.Name = "l_vpid"
        Me.l_vpid.Size = New System.Drawing.Size(52, 16)
        Me.l_vpid.TabIndex = 0
        Me.l_vpid.Text = "VIDEOPID"
        Me.l_vpid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_vpid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_chnum
        '
        Me.t_chnum.Location = New System.Drawing.Point(32, 32)
        Me.t_chnum.MaxLength = 12
        Me.t_chnum.Name = "t_chnum"
        Me.t_chnum.Size = New System.Drawing.Size(56, 20)
        Me.t_chnum.TabIndex = 80
        Me.t_chnum.Text = ""
        Me.t_chnum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_QAM
        '
        Me.t_QAM.Location = New System.Drawing.Point(472, 72)
        Me.t_QAM.MaxLength = 5
        Me.t_QAM.Name = "t_QAM"
        Me.t_QAM.Size = New System.Drawing.Size(40, 20)
        Me.t_QAM.TabIndex = 110
        Me.t_QAM.Text = ""
        Me.t_QAM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_qam
        '
        Me.l_qam.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_qam.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_qam.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_qam.Location = New System.Drawing.Point(464, 56)
        Me.l_qam.Name = "l_qam"
        Me.l_qam.Size = New System.Drawing.Size(54, 16)
        Me.l_qam.TabIndex = 0
        Me.l_qam.Text = "MOD-QAM"
        Me.l_qam.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_qam, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_SR
        '
        Me.t_SR.Location = New System.Drawing.Point(224, 72)
        Me.t_SR.MaxLength = 32
        Me.t_SR.Name = "t_SR"
        Me.t_SR.Size = New System.Drawing.Size(64, 20)
        Me.t_SR.TabIndex = 100
        Me.t_SR.Text = ""
        Me.t_SR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_symbrate
        '
        Me.l_symbrate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_symbrate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_symbrate.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_symbrate.Location = New System.Drawing.Point(224, 56)
        Me.l_symbrate.Name = "l_symbrate"
        Me.l_symbrate.Size = New System.Drawing.Size(64, 16)
        Me.l_symbrate.TabIndex = 0
        Me.l_symbrate.Text = "Symbol Rate"
        Me.l_symbrate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_symbrate, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_ECMPID
        '
        Me.t_ECMPID.Location = New System.Drawing.Point(364, 112)
        Me.t_ECMPID.MaxLength = 5
        Me.t_ECMPID.Name = "t_ECMPID"
        Me.t_ECMPID.Size = New System.Drawing.Size(44, 20)
        Me.t_ECMPID.TabIndex = 140
        Me.t_ECMPID.Text = ""
        Me.t_ECMPID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_ecmpid
        '
        Me.l_ecmpid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_ecmpid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_ecmpid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_ecmpid.Location = New System.Drawing.Point(368, 96)
        Me.l_ecmpid.Name = "l_ecmpid"
        Me.l_ecmpid.Size = New System.Drawing.Size(46, 16)
        Me.l_ecmpid.TabIndex = 0
        Me.l_ecmpid.Text = "ECM PID"
        Me.l_ecmpid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_ecmpid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'l_pmtpid
        '
        Me.l_pmtpid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_pmtpid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_pmtpid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_pmtpid.Location = New System.Drawing.Point(134, 96)
        Me.l_pmtpid.Name = "l_pmtpid"
        Me.l_pmtpid.Size = New System.Drawing.Size(56, 16)
        Me.l_pmtpid.TabIndex = 0
        Me.l_pmtpid.Text = "PMTPID"
        Me.l_pmtpid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_pmtpid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_freq
        '
        Me.t_freq.Location = New System.Drawing.Point(80, 72)
        Me.t_freq.MaxLength = 32
        Me.t_freq.Name = "t_freq"
        Me.t_freq.Size = New System.Drawing.Size(64, 20)
        Me.t_freq.TabIndex = 94
        Me.t_freq.Text = ""
        Me.t_freq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_freq
        '
        Me.l_freq.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_freq.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_freq.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_freq.Location = New System.Drawing.Point(82, 56)
        Me.l_freq.Name = "l_freq"
        Me.l_freq.Size = New System.Drawing.Size(50, 16)
        Me.l_freq.TabIndex = 0
        Me.l_freq.Text = "Frequency"
        Me.ToolTip_Long.SetToolTip(Me.l_freq, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_NID
        '
        Me.t_NID.Location = New System.Drawing.Point(424, 72)
        Me.t_NID.MaxLength = 5
        Me.t_NID.Name = "t_NID"
        Me.t_NID.Size = New System.Drawing.Size(40, 20)
        Me.t_NID.TabIndex = 106
        Me.t_NID.Text = ""
        Me.t_NID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_nid
        '
        Me.l_nid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_nid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_nid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_nid.Location = New System.Drawing.Point(424, 56)
        Me.l_nid.Name = "l_nid"
        Me.l_nid.Size = New System.Drawing.Size(40, 16)
        Me.l_nid.TabIndex = 0
        Me.l_nid.Text = "NID"
        Me.l_nid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_nid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_LNB
        '
        Me.t_LNB.Location = New System.Drawing.Point(48, 72)
        Me.t_LNB.MaxLength = 2
        Me.t_LNB.Name = "t_LNB"
        Me.t_LNB.Size = New System.Drawing.Size(32, 20)
        Me.t_LNB.TabIndex = 92
        Me.t_LNB.Text = ""
        Me.t_LNB.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_lnb
        '
        Me.l_lnb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_lnb.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_lnb.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_lnb.Location = New System.Drawing.Point(48, 56)
        Me.l_lnb.Name = "l_lnb"
        Me.l_lnb.Size = New System.Drawing.Size(32, 16)
        Me.l_lnb.TabIndex = 0
        Me.l_lnb.Text = "LNB"
        Me.l_lnb.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_lnb, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_SatPos
        '
        Me.t_SatPos.Location = New System.Drawing.Point(8, 72)
        Me.t_SatPos.MaxLength = 5
        Me.t_SatPos.Name = "t_SatPos"
        Me.t_SatPos.Size = New System.Drawing.Size(40, 20)
        Me.t_SatPos.TabIndex = 90
        Me.t_SatPos.Text = ""
        Me.t_SatPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_satpos
        '
        Me.l_satpos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_satpos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_satpos.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_satpos.Location = New System.Drawing.Point(8, 56)
        Me.l_satpos.Name = "l_satpos"
        Me.l_satpos.Size = New System.Drawing.Size(40, 16)
        Me.l_satpos.TabIndex = 0
        Me.l_satpos.Text = "Sat.Pos"
        Me.l_satpos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_satpos, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_SID
        '
        Me.t_SID.Location = New System.Drawing.Point(344, 72)
        Me.t_SID.MaxLength = 5
        Me.t_SID.Name = "t_SID"
        Me.t_SID.Size = New System.Drawing.Size(40, 20)
        Me.t_SID.TabIndex = 102
        Me.t_SID.Text = ""
        Me.t_SID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_sid
        '
        Me.l_sid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_sid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_sid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_sid.Location = New System.Drawing.Point(344, 56)
        Me.l_sid.Name = "l_sid"
        Me.l_sid.Size = New System.Drawing.Size(40, 16)
        Me.l_sid.TabIndex = 0
        Me.l_sid.Text = "SID"
        Me.l_sid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_sid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_TID
        '
        Me.t_TID.Location = New System.Drawing.Point(384, 72)
        Me.t_TID.MaxLength = 5
        Me.t_TID.Name = "t_TID"
        Me.t_TID.Size = New System.Drawing.Size(40, 20)
        Me.t_TID.TabIndex = 104
        Me.t_TID.Text = ""
        Me.t_TID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_tid
        '
        Me.l_tid.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_tid.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_tid.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_tid.Location = New System.Drawing.Point(384, 56)
        Me.l_tid.Name = "l_tid"
        Me.l_tid.Size = New System.Drawing.Size(40, 16)
        Me.l_tid.TabIndex = 0
        Me.l_tid.Text = "TID"
        Me.l_tid.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_tid, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'bt_Modify
        '
        Me.bt_Modify.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Modify.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Modify.Enabled = False
        Me.bt_Modify.Location = New System.Drawing.Point(432, 176)
        Me.bt_Modify.Name = "bt_Modify"
        Me.bt_Modify.Size = New System.Drawing.Size(48, 20)
        Me.bt_Modify.TabIndex = 168
        Me.bt_Modify.Text = "Modify"
        Me.ToolTip_Long.SetToolTip(Me.bt_Modify, "Modify all selected channels with the values of the active fields.")
        '
        't_net
        '
        Me.t_net.Location = New System.Drawing.Point(432, 32)
        Me.t_net.MaxLength = 32
        Me.t_net.Name = "t_net"
        Me.t_net.Size = New System.Drawing.Size(80, 20)
        Me.t_net.TabIndex = 88
        Me.t_net.Text = ""
        '
        'l_network
        '
        Me.l_network.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_network.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_network.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_network.Location = New System.Drawing.Point(432, 16)
        Me.l_network.Name = "l_network"
        Me.l_network.Size = New System.Drawing.Size(80, 16)
        Me.l_network.TabIndex = 0
        Me.l_network.Text = "Network"
        Me.l_network.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_network, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_serv
        '
        Me.t_serv.Location = New System.Drawing.Point(224, 32)
        Me.t_serv.MaxLength = 32
        Me.t_serv.Name = "t_serv"
        Me.t_serv.Size = New System.Drawing.Size(112, 20)
        Me.t_serv.TabIndex = 84
        Me.t_serv.Text = ""
        '
        'l_service
        '
        Me.l_service.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_service.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_service.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_service.Location = New System.Drawing.Point(272, 16)
        Me.l_service.Name = "l_service"
        Me.l_service.Size = New System.Drawing.Size(56, 16)
        Me.l_service.TabIndex = 0
        Me.l_service.Text = "Service"
        Me.l_service.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_service, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_prov
        '
        Me.t_prov.Location = New System.Drawing.Point(336, 32)
        Me.t_prov.MaxLength = 32
        Me.t_prov.Name = "t_prov"
        Me.t_prov.Size = New System.Drawing.Size(96, 20)
        Me.t_prov.TabIndex = 86
        Me.t_prov.Text = ""
        '
        'l_provider
        '
        Me.l_provider.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_provider.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_provider.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_provider.Location = New System.Drawing.Point(336, 16)
        Me.l_provider.Name = "l_provider"
        Me.l_provider.Size = New System.Drawing.Size(96, 16)
        Me.l_provider.TabIndex = 0
        Me.l_provider.Text = "Provider"
        Me.l_provider.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_provider, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_cap
        '
        Me.t_cap.Location = New System.Drawing.Point(88, 32)
        Me.t_cap.MaxLength = 64
        Me.t_cap.Name = "t_cap"
        Me.t_cap.Size = New System.Drawing.Size(136, 20)
        Me.t_cap.TabIndex = 82
        Me.t_cap.Text = ""
        '
        'l_caption
        '
        Me.l_caption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_caption.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_caption.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_caption.Location = New System.Drawing.Point(96, 16)
        Me.l_caption.Name = "l_caption"
        Me.l_caption.Size = New System.Drawing.Size(64, 16)
        Me.l_caption.TabIndex = 0
        Me.l_caption.Text = "Caption"
        Me.l_caption.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_caption, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'l_canupdate
        '
        Me.l_canupdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_canupdate.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_canupdate.Location = New System.Drawing.Point(9, 95)
        Me.l_canupdate.Name = "l_canupdate"
        Me.l_canupdate.Size = New System.Drawing.Size(71, 16)
        Me.l_canupdate.TabIndex = 0
        Me.l_canupdate.Text = "Can Update"
        Me.l_canupdate.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.l_canupdate, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'l_crypted
        '
        Me.l_crypted.AccessibleDescription = ""
        Me.l_crypted.AccessibleName = ""
        Me.l_crypted.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_crypted.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_crypted.Location = New System.Drawing.Point(84, 95)
        Me.l_crypted.Name = "l_crypted"
        Me.l_crypted.Size = New System.Drawing.Size(50, 16)
        Me.l_crypted.TabIndex = 0
        Me.l_crypted.Text = "Crypted"
        Me.l_crypted.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip_Long.SetToolTip(Me.l_crypted, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'l_DeviceInfos
        '
        Me.l_DeviceInfos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_DeviceInfos.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_DeviceInfos.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_DeviceInfos.Location = New System.Drawing.Point(400, 96)
        Me.l_DeviceInfos.Name = "l_DeviceInfos"
        Me.l_DeviceInfos.Size = New System.Drawing.Size(112, 16)
        Me.l_DeviceInfos.TabIndex = 175
        Me.l_DeviceInfos.Text = "Device-Infos"
        Me.l_DeviceInfos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.l_DeviceInfos, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'polar
        '
        Me.polar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.polar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.polar.ForeColor = System.Drawing.Color.RoyalBlue
        Me.polar.Location = New System.Drawing.Point(152, 56)
        Me.polar.Name = "polar"
        Me.polar.Size = New System.Drawing.Size(56, 16)
        Me.polar.TabIndex = 179
        Me.polar.Text = "Polarisation"
        Me.polar.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip_Long.SetToolTip(Me.polar, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        'GroupBox_LngStreams
        '
        Me.GroupBox_LngStreams.Controls.Add(Me.o_dvbBin)
        Me.GroupBox_LngStreams.Controls.Add(Me.o_sub)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_apid_show)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_CurAPID)
        Me.GroupBox_LngStreams.Controls.Add(Me.o_AC3)
        Me.GroupBox_LngStreams.Controls.Add(Me.o_audio)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_CurAPID)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_lngstreamcnt)
        Me.GroupBox_LngStreams.Controls.Add(Me.o_ttext)
        Me.GroupBox_LngStreams.Controls.Add(Me.bt_Apply_lngstream)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_apid)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_apid)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_ancpid)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_cpid)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_language)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_lng)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_subtype)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_stype)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_lngstreamtype)
        Me.GroupBox_LngStreams.Controls.Add(Me.t_LngStreams)
        Me.GroupBox_LngStreams.Controls.Add(Me.o_CA)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_lngstreamcnt)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_comppid)
        Me.GroupBox_LngStreams.Controls.Add(Me.l_ancpid)
        Me.GroupBox_LngStreams.Location = New System.Drawing.Point(528, 328)
        Me.GroupBox_LngStreams.Name = "GroupBox_LngStreams"
        Me.GroupBox_LngStreams.Size = New System.Drawing.Size(208, 214)
        Me.GroupBox_LngStreams.TabIndex = 125
        Me.GroupBox_LngStreams.TabStop = False
        Me.GroupBox_LngStreams.Text = "LngStreams"
        '
        'o_dvbBin
        '
        Me.o_dvbBin.Location = New System.Drawing.Point(144, 80)
        Me.o_dvbBin.Name = "o_dvbBin"
        Me.o_dvbBin.Size = New System.Drawing.Size(62, 16)
        Me.o_dvbBin.TabIndex = 153
        Me.o_dvbBin.Text = "DVBBin"
        '
        'o_sub
        '
        Me.o_sub.Location = New System.Drawing.Point(88, 80)
        Me.o_sub.Name = "o_sub"
        Me.o_sub.Size = New System.Drawing.Size(64, 16)
        Me.o_sub.TabIndex = 152
        Me.o_sub.Text = "Subtitle"
        '
        't_apid_show
        '
        Me.t_apid_show.Enabled = False
        Me.t_apid_show.Location = New System.Drawing.Point(152, 16)
        Me.t_apid_show.MaxLength = 5
        Me.t_apid_show.Name = "t_apid_show"
        Me.t_apid_show.Size = New System.Drawing.Size(48, 20)
        Me.t_apid_show.TabIndex = 145
        Me.t_apid_show.TabStop = False
        Me.t_apid_show.Text = ""
        Me.t_apid_show.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_CurAPID
        '
        Me.t_CurAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.t_CurAPID.Items.AddRange(New Object() {"Stream 1", "Stream 2", "Stream 3", "Stream 4", "Stream 5", "Stream 6", "Stream 7", "Stream 8", "Stream 9", "Stream 10", "Stream 11", "Stream 12", "Stream 13", "Stream 14", "Stream 15", "Stream 16", "Stream 17", "Stream 18", "Stream 19", "Stream 20", "Stream 21", "Stream 22", "Stream 23", "Stream 24", "Stream 25", "Stream 26", "Stream 27", "Stream 28", "Stream 29", "Stream 30", "Stream 31", "Stream 32", "Stream 33", "Stream 34", "Stream 35", "Stream 36", "Stream 37", "Stream 38", "Stream 39", "Stream 40"})
        Me.t_CurAPID.Location = New System.Drawing.Point(80, 16)
        Me.t_CurAPID.Name = "t_CurAPID"
        Me.t_CurAPID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_CurAPID.Size = New System.Drawing.Size(72, 21)
        Me.t_CurAPID.TabIndex = 144
        '
        'o_AC3
        '
        Me.o_AC3.Location = New System.Drawing.Point(88, 64)
        Me.o_AC3.Name = "o_AC3"
        Me.o_AC3.Size = New System.Drawing.Size(48, 16)
        Me.o_AC3.TabIndex = 149
        Me.o_AC3.Text = "AC3"
        '
        'o_audio
        '
        Me.o_audio.Checked = True
        Me.o_audio.Location = New System.Drawing.Point(24, 64)
        Me.o_audio.Name = "o_audio"
        Me.o_audio.Size = New System.Drawing.Size(56, 16)
        Me.o_audio.TabIndex = 148
        Me.o_audio.TabStop = True
        Me.o_audio.Text = "Audio"
        '
        'l_CurAPID
        '
        Me.l_CurAPID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.l_CurAPID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.l_CurAPID.ForeColor = System.Drawing.Color.RoyalBlue
        Me.l_CurAPID.Location = New System.Drawing.Point(10, 18)
        Me.l_CurAPID.Name = "l_CurAPID"
        Me.l_CurAPID.Size = New System.Drawing.Size(70, 16)
        Me.l_CurAPID.TabIndex = 0
        Me.l_CurAPID.Text = "Cur. AudioPID:"
        Me.ToolTip_Long.SetToolTip(Me.l_CurAPID, "If you have select multiple channels, then you can enable/disable the field." & Microsoft.VisualBasic.ChrW(10) & "Then you can cange all selected channels to the value of the field.")
        '
        't_lngstreamcnt
        '
        Me.t_lngstreamcnt.Location = New System.Drawing.Point(80, 40)
        Me.t_lngstreamcnt.MaxLength = 12
        Me.t_lngstreamcnt.Name = "t_lngstreamcnt"
        Me.t_lngstreamcnt.Size = New System.Drawing.Size(48, 20)
        Me.t_lngstreamcnt.TabIndex = 146
        Me.t_lngstreamcnt.Text = ""
        Me.t_lngstreamcnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'o_ttext
        '
        Me.o_ttext.Location = New System.Drawing.Point(24, 80)
        Me.o_ttext.Name = "o_ttext"
        Me.o_ttext.Size = New System.Drawing.Size(64, 16)
        Me.o_ttext.TabIndex = 151
        Me.o_ttext.Text = "Teletext"
        '
        'bt_Apply_lngstream
        '
        Me.bt_Apply_lngstream.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.bt_Apply_lngstream.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bt_Apply_lngstream.Enabled = False
        Me.bt_Apply_lngstream.Location = New System.Drawing.Point(120, 160)
        Me.bt_Apply_lngstream.Name = "bt_Apply_lngstream"
        Me.bt_Apply_lngstream.Size = New System.Drawing.Size(80, 24)
        Me.bt_Apply_lngstream.TabIndex = 160
        Me.bt_Apply_lngstream.Text = "Apply"
        Me.ToolTip_Long.SetToolTip(Me.bt_Apply_lngstream, "Apply the changes in the current LngStream with the values of the fields.")
        '
        'l_apid
        '
        Me.l_apid.Location = New System.Drawing.Point(2, 156)
        Me.l_apid.Name = "l_apid"
        Me.l_apid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_apid.Size = New System.Drawing.Size(62, 16)
        Me.l_apid.TabIndex = 0
        Me.l_apid.Text = "PID"
        Me.l_apid.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        't_apid
        '
        Me.t_apid.Location = New System.Drawing.Point(64, 152)
        Me.t_apid.MaxLength = 5
        Me.t_apid.Name = "t_apid"
        Me.t_apid.Size = New System.Drawing.Size(40, 20)
        Me.t_apid.TabIndex = 157
        Me.t_apid.Text = ""
        Me.t_apid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_ancpid
        '
        Me.t_ancpid.Location = New System.Drawing.Point(64, 104)
        Me.t_ancpid.MaxLength = 5
        Me.t_ancpid.Name = "t_ancpid"
        Me.t_ancpid.Size = New System.Drawing.Size(40, 20)
        Me.t_ancpid.TabIndex = 155
        Me.t_ancpid.Text = ""
        Me.t_ancpid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        't_cpid
        '
        Me.t_cpid.Location = New System.Drawing.Point(64, 128)
        Me.t_cpid.MaxLength = 5
        Me.t_cpid.Name = "t_cpid"
        Me.t_cpid.Size = New System.Drawing.Size(40, 20)
        Me.t_cpid.TabIndex = 156
        Me.t_cpid.Text = ""
        Me.t_cpid.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_language
        '
        Me.l_language.Location = New System.Drawing.Point(104, 130)
        Me.l_language.Name = "l_language"
        Me.l_language.Size = New System.Drawing.Size(56, 16)
        Me.l_language.TabIndex = 0
        Me.l_language.Text = "Language"
        Me.l_language.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        't_lng
        '
        Me.t_lng.Location = New System.Drawing.Point(160, 128)
        Me.t_lng.MaxLength = 4
        Me.t_lng.Name = "t_lng"
        Me.t_lng.Size = New System.Drawing.Size(40, 20)
        Me.t_lng.TabIndex = 159
        Me.t_lng.Text = ""
        Me.t_lng.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_subtype
        '
        Me.l_subtype.Location = New System.Drawing.Point(104, 106)
        Me.l_subtype.Name = "l_subtype"
        Me.l_subtype.Size = New System.Drawing.Size(56, 16)
        Me.l_subtype.TabIndex = 0
        Me.l_subtype.Text = "SubType"
        Me.l_subtype.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        't_stype
        '
        Me.t_stype.Location = New System.Drawing.Point(160, 104)
        Me.t_stype.MaxLength = 5
        Me.t_stype.Name = "t_stype"
        Me.t_stype.Size = New System.Drawing.Size(40, 20)
        Me.t_stype.TabIndex = 158
        Me.t_stype.Text = ""
        Me.t_stype.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'l_lngstreamtype
        '
        Me.l_lngstreamtype.Location = New System.Drawing.Point(1, 64)
        Me.l_lngstreamtype.Name = "l_lngstreamtype"
        Me.l_lngstreamtype.Size = New System.Drawing.Size(24, 16)
        Me.l_lngstreamtype.TabIndex = 0
        Me.l_lngstreamtype.Text = "Type"
        '
        't_LngStreams
        '
        Me.t_LngStreams.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    End Sub

#End Region
End Class
