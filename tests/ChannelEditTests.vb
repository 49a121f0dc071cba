Imports System.Linq
Imports System.Text

''' <summary>Editing channels in a loaded list: select, add, modify, delete, search, sort, streams, field tools.</summary>
Public Class ChannelEditTests

    ''' <summary>
    ''' Subitem indexes of the channel list view used by the tests below; Column and Selected read
    ''' text through them.
    ''' </summary>
    Private Const ChNum = 3, Caption = 4, Service = 5, Provider = 6, SID = 14, MultiCast = 32, ChTyp = 35

    ' Writes a .dat of 886-byte records. Record i: SID 100 + i, frequency 10000 + i, channel number
    ' 10 - i, video PID 500 + i, two audio streams with PIDs 200 + i and 300 + i.
    Private Shared Sub Load(f As form_progedit, ParamArray captions() As String)
        ' Each entry becomes one record in the order the captions are given, so row i - 1 of the
        ' loaded list starts out as record i.
        Dim recs As New List(Of Byte())
        For i = 1 To captions.Length
            ' Upper bound 885 gives 886 bytes, the same record size that checkProgDVB_Version sets
            ' for type 5.
            Dim r(885) As Byte
            ' The record starts with its own size as a 16-bit value; checkProgDVB_Version reads
            ' this size from the first channel.
            BitConverter.GetBytes(886S).CopyTo(r, 0)
            BitConverter.GetBytes(CShort(100 + i)).CopyTo(r, 4)
            BitConverter.GetBytes(10000 + i).CopyTo(r, 14)
            ' Caption and service label are UTF-16 text from bytes 18 and 146; the service label
            ' is the caption with an "S" in front, so "Gamma" gives "SGamma".
            Encoding.Unicode.GetBytes(captions(i - 1)).CopyTo(r, 18)
            Encoding.Unicode.GetBytes("S" & captions(i - 1)).CopyTo(r, 146)
            BitConverter.GetBytes(CShort(500 + i)).CopyTo(r, 338)
            ' Stream entries are 12 bytes apart, starting at byte 349. The first byte of each is
            ' set to 1 and its PID sits 10 bytes further on, so stream 0's PID is at 359 and
            ' stream 1's PID is at 371.
            r(349) = 1 : BitConverter.GetBytes(CShort(200 + i)).CopyTo(r, 359)
            r(361) = 1 : BitConverter.GetBytes(CShort(300 + i)).CopyTo(r, 371)
            r(829) = 2
            ' The channel number counts down, so three captions get 9, 8 and 7. Sorting by it
            ' therefore differs from sorting by frequency or SID.
            BitConverter.GetBytes(10 - i).CopyTo(r, 847)
            recs.Add(r)
        Next
        File.WriteAllBytes(InFolder("list.dat"), Dat(recs.ToArray()))
        f.t_FileName.Text = InFolder("list.dat")
        ' Opening goes through the form's own Open button, so every test starts from the same load
        ' path a user takes.
        f.bt_Open.PerformClick()
    End Sub

    ''' <summary>Selects the given rows one after the other, as clicks with Ctrl would.</summary>
    Private Shared Sub Pick(f As form_progedit, ParamArray rows() As Integer)
        ' Clearing first makes the rows given the whole selection, not an addition to an earlier
        ' one.
        f.listview_channel.SelectedItems.Clear()
        For Each r In rows
            f.listview_channel.Items(r).Selected = True
        Next
        ' Focus goes to the first row given. An empty rows array would fail here on rows(0).
        f.listview_channel.Items(rows(0)).Focused = True
    End Sub

    Private Shared Sub Enter(c As Control)
        ' Enter reaches the control as a key press of character 13 through OnKeyPress, not as a
        ' key-down.
        Raise(c, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>One column of the list, top to bottom, as "a,b,c".</summary>
    Private Shared Function Column(f As form_progedit, col As Integer) As String
        ' Trailing NUL characters are trimmed so fixed-width text from the records compares as
        ' plain strings.
        Return String.Join(",", f.listview_channel.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(col).Text.TrimEnd(ChrW(0))))
    End Function

    Private Shared Function Selected(f As form_progedit) As String
        Return String.Join(",", f.listview_channel.SelectedItems.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(Caption).Text.TrimEnd(ChrW(0))))
    End Function

    ''' <summary>Caption of record n (1-based) in a saved .dat.</summary>
    Private Shared Function SavedCaption(b() As Byte, n As Integer) As String
        ' Skips a 20-byte header and n - 1 records, then reads 128 bytes (64 UTF-16 characters)
        ' from byte 18. For n = 2: 20 + 886 + 18 = 924.
        Return Encoding.Unicode.GetString(b, 20 + (n - 1) * 886 + 18, 128).TrimEnd(ChrW(0))
    End Function

    <Fact>
    Public Sub OneSelectedChannelFillsTheFieldsTwoLockThem()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 1)
                     ' Row 1 is record 2, so SID 102, video PID 502 and channel number 10 - 2 = 8.
                     Assert.Equal({"Gamma", "SGamma", "102", "502", "8"}, {f.t_cap.Text, f.t_serv.Text, f.t_SID.Text, f.t_VPID.Text, f.t_chnum.Text})
                     ' The audio PID field shows stream 0 of record 2, which is 200 + 2.
                     Assert.Equal("202", f.t_apid.Text)
                     Assert.True(f.t_cap.Enabled And f.bt_Add.Enabled)
                     Assert.Equal(" 1 channel selected", f.l_selected_channels.Text)
                     Pick(f, 1, 2)
                     ' With two rows selected, per-channel fields and Add are disabled, while
                     ' Modify and Delete stay usable.
                     Assert.False(f.t_cap.Enabled Or f.t_Service_Type.Enabled Or f.bt_Add.Enabled Or f.bt_Apply_lngstream.Enabled)
                     Assert.True(f.bt_Modify.Enabled And f.bt_Delete.Enabled)
                     Assert.Equal(" 2 channels selected", f.l_selected_channels.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AddTakesTheFieldsAndTheTypedStreamIntoTheListAndTheSavedFile()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 0)
                     f.t_cap.Text = "Newcomer"
                     f.t_Service_Type.SelectedIndex = f.t_Service_Type.FindStringExact("RADIO")
                     f.t_LngStreams.SelectedIndex = 3
                     f.t_apid.Text = "444"
                     f.bt_Add.PerformClick()
                     Assert.Equal("Beta,Gamma,Alpha,Newcomer", Column(f, Caption))
                     ' Loaded records show service type 000, and the added RADIO channel shows
                     ' 197.
                     Assert.Equal("000,000,000,197", Column(f, ChTyp))
                     Assert.Equal("Newcomer", Selected(f))
                     ' Only the typed stream is taken; the selected channel's streams are not copied.
                     f.t_LngStreams.SelectedIndex = 3
                     Assert.Equal("444", f.t_apid.Text)
                     f.t_LngStreams.SelectedIndex = 1
                     ' Stream 1 of the new channel is 0, because only stream 3 was typed in.
                     Assert.Equal("0", f.t_apid.Text)
                     Pick(f, 0)
                     ' Service type 000 is shown as RESERVED.
                     Assert.Equal("RESERVED", f.t_Service_Type.Text)
                     Pick(f, 3)
                     Assert.Equal("RADIO", f.t_Service_Type.Text)
                     ' Insert in the list adds one more from the fields.
                     f.t_cap.Text = "Second"
                     KeyUp(f.listview_channel, Keys.Insert)
                     Assert.Equal(5, f.listview_channel.Items.Count)
                     f.t_FileName.Text = InFolder("out.dat")
                     f.bt_Save.PerformClick()
                     Dim b = File.ReadAllBytes(InFolder("out.dat"))
                     ' The saved file keeps its record count as a 32-bit value at byte 16.
                     Assert.Equal(5, BitConverter.ToInt32(b, 16))
                     Assert.Equal({"Newcomer", "Second"}, {SavedCaption(b, 4), SavedCaption(b, 5)})
                     ' Record 4, stream entry 3, PID at +10: 20 + 3 * 886 + 349 + 36 + 10 = 3073.
                     Assert.Equal(444S, BitConverter.ToInt16(b, 20 + 3 * 886 + 349 + 3 * 12 + 10))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ModifyWritesOneChannelAndOnlyEnabledFieldsOfSeveral()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 2)
                     f.t_Service_Type.SelectedIndex = f.t_Service_Type.FindStringExact("RADIO")
                     f.bt_Modify.PerformClick()
                     Pick(f, 1)
                     ' Choosing index 40 or 60 shows up as 040 or 060 in the type column.
                     f.t_Service_Type.SelectedIndex = 40
                     f.bt_Modify.PerformClick()
                     Pick(f, 0)
                     f.t_Service_Type.SelectedIndex = 60
                     f.t_cap.Text = "Renamed"
                     ' Ctrl+M modifies in the same way as the Modify button.
                     KeyUp(f, Keys.Control Or Keys.M)
                     Assert.Equal("Renamed,Gamma,Alpha", Column(f, Caption))
                     Assert.Equal("060,040,197", Column(f, ChTyp))
                     Pick(f, 0, 1, 2)
                     ' Clicking the provider label turns the provider field on for a multiple
                     ' selection. The asserts that follow show that type and caption stay as they
                     ' were.
                     Click(f.l_provider)
                     f.t_prov.Text = "Shared"
                     f.bt_Modify.PerformClick()
                     Assert.Equal("Shared,Shared,Shared", Column(f, Provider))
                     Assert.Equal("060,040,197", Column(f, ChTyp))
                     Assert.Equal("Renamed,Gamma,Alpha", Column(f, Caption))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedChannels()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 0, 2)
                     ' The Delete key removes both selected rows, and lbl_Items then shows the
                     ' count left.
                     KeyUp(f.listview_channel, Keys.Delete)
                     Assert.Equal("Gamma", Column(f, Caption))
                     Assert.Equal("1", f.lbl_Items.Text)
                     Pick(f, 0)
                     f.bt_Delete.PerformClick()
                     Assert.Empty(f.listview_channel.Items)
                     ' With the list empty, Add becomes usable again and Modify does not.
                     Assert.True(f.bt_Add.Enabled And Not f.bt_Modify.Enabled)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SearchSelectsEachHitInTurn()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     f.t_searchstring.Text = "a"
                     Enter(f.t_searchstring)
                     ' "a" matches all three captions, and the first hit in load order is Beta.
                     Assert.Equal("Beta", Selected(f))
                     ' The hits stay on their channels when the list is sorted afterwards.
                     Raise(f.listview_channel, "OnColumnClick", New ColumnClickEventArgs(Caption))
                     f.bt_next_result.PerformClick()
                     ' After the caption sort the rows are Alpha, Beta, Gamma, yet the next hit is
                     ' Gamma. Hits keep the order of the first search.
                     Assert.Equal("Gamma", Selected(f))
                     Enter(f.t_searchstring)
                     Assert.Equal("Alpha", Selected(f))
                     f.bt_next_result.PerformClick()
                     ' After the last hit the search wraps around to the first.
                     Assert.Equal("Beta", Selected(f))
                     ' Ctrl+F with an empty box asks for the text.
                     f.t_searchstring.Text = ""
                     ' The queued answer is the text given when Ctrl+F asks. "mm" matches only
                     ' Gamma.
                     Answers.Enqueue("mm")
                     KeyUp(f, Keys.Control Or Keys.F)
                     Assert.Equal("Gamma", Selected(f))
                     ' After a delete, Enter searches the list anew.
                     Enter(f.t_searchstring)
                     Pick(f, 0, 1)
                     ' In the caption-sorted list, rows 0 and 1 are Alpha and Beta, so only Gamma
                     ' remains.
                     f.bt_Delete.PerformClick()
                     Enter(f.t_searchstring)
                     Assert.Equal("Gamma", Selected(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllAndSortByColumnKeyOrClick()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     f.bt_Selectall.PerformClick()
                     Assert.Equal(3, f.listview_channel.SelectedItems.Count)
                     f.listview_channel.SelectedItems.Clear()
                     KeyUp(f.listview_channel, Keys.A)
                     Assert.Equal(3, f.listview_channel.SelectedItems.Count)
                     f.listview_channel.SelectedItems.Clear()
                     KeyUp(f, Keys.Control Or Keys.A)
                     Assert.Equal(3, f.listview_channel.SelectedItems.Count)
                     Raise(f.listview_channel, "OnColumnClick", New ColumnClickEventArgs(Caption))
                     ' The first click on a column sorts ascending, and the second click on it
                     ' sorts descending.
                     Assert.Equal("Alpha,Beta,Gamma", Column(f, Caption))
                     Raise(f.listview_channel, "OnColumnClick", New ColumnClickEventArgs(Caption))
                     Assert.Equal("Gamma,Beta,Alpha", Column(f, Caption))
                     KeyUp(f.listview_channel, Keys.D3)
                     Assert.Equal("Alpha,Gamma,Beta", Column(f, Caption))
                     ' Ctrl+0 sorts by frequency (column 10), as 0 in the list does.
                     KeyUp(f, Keys.Control Or Keys.D0)
                     ' Frequencies are 10001, 10002 and 10003 for Beta, Gamma and Alpha, which
                     ' gives this order.
                     Assert.Equal("Beta,Gamma,Alpha", Column(f, Caption))
                     KeyUp(f, Keys.Control Or Keys.D4)
                     ' Ctrl+4 sorts by column 4, the caption.
                     Assert.Equal("Alpha,Beta,Gamma", Column(f, Caption))
                     ' A channel added to the sorted list is the one selected afterwards.
                     f.t_cap.Text = "Delta"
                     KeyUp(f, Keys.Control Or Keys.V)
                     ' Ctrl+V adds a channel from the fields, and it lands in its sorted place.
                     Assert.Equal("Alpha,Beta,Delta,Gamma", Column(f, Caption))
                     Assert.Equal("Delta", Selected(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ApplyStoresTheBrowsedLanguageStream()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 0)
                     f.t_LngStreams.SelectedIndex = 1
                     ' Stream 1 of record 1 is 300 + 1.
                     Assert.Equal("301", f.t_apid.Text)
                     f.t_apid.Text = "777"
                     f.t_cpid.Text = ""
                     f.o_AC3.Checked = True
                     f.t_CurAPID.SelectedIndex = 1
                     ' Ctrl+P applies the edited stream to the selected channel.
                     KeyUp(f, Keys.Control Or Keys.P)
                     Assert.Equal("777", f.t_apid_show.Text)
                     f.t_LngStreams.SelectedIndex = 0
                     ' Stream 0 keeps its stored PID and the audio option, since only stream 1 was
                     ' applied.
                     Assert.True(f.t_apid.Text = "201" And f.o_audio.Checked)
                     f.t_LngStreams.SelectedIndex = 1
                     Assert.True(f.t_apid.Text = "777" And f.o_AC3.Checked)
                     Pick(f, 1)
                     Pick(f, 0)
                     ' The chosen current audio stream is still chosen after the channel is
                     ' selected again.
                     Assert.Equal(1, f.t_CurAPID.SelectedIndex)
                 End Sub)
    End Sub

    <Fact>
    Public Sub ApplyWithNoStreamSelectedChangesNothing()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 0)
                     ' The queued Yes confirms clearing the list for a new one.
                     Answers.Enqueue(DialogResult.Yes)
                     f.bt_channellist_new.PerformClick()
                     Load(f, "Beta", "Gamma", "Alpha")
                     ' Auto numbering walks the list without filling the fields, so no stream gets selected.
                     f.bt_auto_no.PerformClick()
                     f.t_apid.Text = "777"
                     f.bt_Apply_lngstream.PerformClick()
                     Pick(f, 2)
                     ' 203 is record 3's stream 0 as loaded, so the apply stored nothing.
                     Assert.Equal("203", f.t_apid.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub LeavingTheVideoPidSetsTheServiceStatusFromItsDigits()
        WithForm(Sub(f)
                     Load(f, "Beta")
                     Pick(f, 0)
                     f.t_CurAPID.SelectedIndex = 0
                     f.t_VPID.Text = "abc"
                     Raise(f.t_VPID, "OnLeave", EventArgs.Empty)
                     ' "abc" holds no digits, and this gives the radio status.
                     Assert.Equal("RADIO_FREE", f.t_ServiceStatus.Text)
                 End Sub, "start_checkservicestatus=1")
    End Sub

    <Fact>
    Public Sub FieldToolsNumberCopyEnterDigitsAndMulticast()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     Pick(f, 0, 1)
                     ' Channel number: off -> Channel# -> AutoCh# numbers the selected channels.
                     Click(f.l_channel)
                     Click(f.l_channel)
                     ' Two clicks step the label from off through Channel# to AutoCh#.
                     Assert.Equal("AutoCh#", f.l_channel.Text)
                     f.t_chnum.Text = "50"
                     f.bt_Modify.PerformClick()
                     ' The selected rows are numbered 50 and 51 from the typed start, padded to
                     ' six digits. The third row keeps 10 - 3 = 7.
                     Assert.Equal("000050,000051,000007", Column(f, ChNum))
                     ' Capt. <<< Serv. copies the service label into the caption, and the list saves.
                     Pick(f, 0)
                     Click(f.l_cap2service)
                     Click(f.l_cap2service)
                     ' Two clicks step this label to the service-to-caption direction.
                     Assert.Equal("Capt. <<< Serv.", f.l_cap2service.Text)
                     f.t_serv.Text = "From Service"
                     f.bt_Modify.PerformClick()
                     Assert.Equal("From Service,Gamma,Alpha", Column(f, Caption))
                     f.t_FileName.Text = InFolder("out.dat")
                     f.bt_Save.PerformClick()
                     Assert.Equal("From Service", SavedCaption(File.ReadAllBytes(InFolder("out.dat")), 1))
                     ' With the service field off (two selected), the stored label fills the caption.
                     Pick(f, 0, 1)
                     f.bt_Modify.PerformClick()
                     f.bt_Save.PerformClick()
                     Dim saved = File.ReadAllBytes(InFolder("out.dat"))
                     ' One 20-byte header plus three 886-byte records gives 2678.
                     Assert.Equal(20 + 3 * 886, saved.Length)
                     ' Record 2 takes its stored service label "SGamma" as caption, and record 1
                     ' keeps what was already copied.
                     Assert.Equal({"From Service", "SGamma", "Alpha"}, {SavedCaption(saved, 1), SavedCaption(saved, 2), SavedCaption(saved, 3)})
                     ' Capt. >>> Serv. copies the caption into the 32-character service label.
                     Pick(f, 1)
                     Click(f.l_cap2service)
                     Click(f.l_cap2service)
                     Assert.Equal("Capt. >>> Serv.", f.l_cap2service.Text)
                     f.t_cap.Text = New String("x"c, 40)
                     f.bt_Modify.PerformClick()
                     ' The 40-character caption is cut to 32 characters in the service label.
                     Assert.Equal("From Service," & New String("x"c, 32) & ",SAlpha", Column(f, Service))
                     ' Enter moves on; digit fields keep digits only; multicast groups are 3 digits each.
                     Pick(f, 2)
                     Enter(f.t_chnum)
                     ' Enter in the channel number field moves focus on to the caption field.
                     Assert.Same(f.t_cap, f.ActiveControl)
                     f.t_SID.Text = "1a2b3"
                     f.t_MultiCast.Text = "239.001.002.003"
                     f.bt_Modify.PerformClick()
                     ' Only digits are kept from "1a2b3", and SIDs are padded to five digits, so
                     ' 123 shows as 00123.
                     Assert.Equal("00101,00102,00123", Column(f, SID))
                     Assert.Equal("239.001.002.003", f.listview_channel.Items(2).SubItems(MultiCast).Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub MulticastKeepsTheCaretWhereADotIsPutBack()
        WithForm(Sub(f)
                     Load(f, "Beta")
                     Pick(f, 0)
                     f.t_MultiCast.Text = "123-"
                     f.t_MultiCast.SelectionStart = 4
                     KeyUp(f.t_MultiCast, Keys.OemMinus)
                     ' The minus is put back as a dot, and the caret stays after it at 4.
                     Assert.Equal("123.", f.t_MultiCast.Text)
                     Assert.Equal(4, f.t_MultiCast.SelectionStart)
                     ' Ctrl with the caret just after a dot leaves the address as it is.
                     f.t_MultiCast.Text = "239.001.002.003"
                     f.t_MultiCast.SelectionStart = 4
                     KeyUp(f.t_MultiCast, Keys.ControlKey)
                     ' A Ctrl key-up with the caret after a dot changes nothing.
                     Assert.Equal("239.001.002.003", f.t_MultiCast.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub FirstChannelAddedToTheEmptyListSavesAHeaderThatFitsTheFile()
        WithForm(Sub(f)
                     f.t_cap.Text = "Solo"
                     ' Adding to a form with no list loaded creates the first record.
                     f.bt_Add.PerformClick()
                     f.t_FileName.Text = InFolder("x.dat")
                     f.bt_Save.PerformClick()
                     Dim b = File.ReadAllBytes(InFolder("x.dat"))
                     ' The 32-bit value at byte 12 of the header must equal the length of the
                     ' whole file.
                     Assert.Equal(b.Length, BitConverter.ToInt32(b, 12))
                     Assert.Equal("Solo", SavedCaption(b, 1))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ModifyWithNothingSelectedChangesNothing()
        WithForm(Sub(f)
                     Load(f, "Beta", "Gamma", "Alpha")
                     f.t_cap.Text = "Typed"
                     f.bt_Modify.PerformClick()
                     Assert.Equal("Beta,Gamma,Alpha", Column(f, Caption))
                     ' With nothing selected, Modify returns quietly and shows no message.
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

End Class
