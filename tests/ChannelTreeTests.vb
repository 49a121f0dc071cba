Imports System.Text

''' <summary>
''' Channel tree jobs in tree mode ("Mode:" button): open, save, new, folders, moving channels,
''' header settings, versions and sizes. Every test makes its own small list.dat and .tree files.
''' </summary>
Public Class ChannelTreeTests

    ' List channel n: caption "Ch n", TID 1100 + n, SID 200 + n, SatPos 192, LNB 1, NID 1, PCR 0,
    ' Freq below (high bytes differ per channel), device SubID 256.
    Private Shared Function Freq(n As Integer) As Integer
        ' Each step of n adds 65536, so channels differ above the low 16 bits. For example, n = 1
        ' gives 11901536, n = 2 gives 11967072 and n = 9 gives 12425824, which are the frequencies
        ' that appear in the "Not found" strings asserted below.
        Return 11836000 + n * 65536
    End Function

    ''' <summary>Writes list.dat with channels 1..count (886-byte records), opens it, then turns to tree mode.</summary>
    Private Shared Sub OpenList(f As form_progedit, count As Integer)
        ' Each record is a fresh zeroed array, so only the fields written below are set and
        ' everything else reads as 0.
        Dim recs As New List(Of Byte())
        For n = 1 To count
            Dim r(885) As Byte
            ' Each pair is {offset, value}, written as a little-endian UInt16: 886 at offset 0,
            ' then TID, SID, SatPos, LNB and NID at 2 to 10, and 1 at offset 864. CUShort throws
            ' above 65535, so the TID 1100 + n caps count at 64435.
            For Each p In {({0, 886}), ({2, 1100 + n}), ({4, 200 + n}), ({6, 192}), ({8, 1}), ({10, 1}), ({864, 1})}
                BitConverter.GetBytes(CUShort(p(1))).CopyTo(r, p(0))
            Next
            ' The frequency is a 4-byte Int32 at offset 14; the 2 bytes at offset 12 stay zero.
            BitConverter.GetBytes(Freq(n)).CopyTo(r, 14)
            ' The caption is UTF-16 from offset 18 with no terminator; the zeroed record supplies
            ' the NUL padding after it.
            Encoding.Unicode.GetBytes("Ch " & n).CopyTo(r, 18)
            recs.Add(r)
        Next
        ' The form reads the list through the same Open button a user would press.
        File.WriteAllBytes(InFolder("list.dat"), Dat(recs.ToArray()))
        f.t_FileName.Text = InFolder("list.dat")
        f.bt_Open.PerformClick()
        ' The list is opened before switching to tree mode so that trees opened later are matched
        ' against these channels.
        f.bt_Manager_chanel_tree.PerformClick()
    End Sub

    ''' <summary>A .tree file as ProgDVB writes it; folders as "News:1,3|Sport:2|Empty:" (list channel numbers).</summary>
    Private Shared Function TreeBytes(version As Integer, spec As String, Optional title As String = "Favs") As Byte()
        ' Header size and channel slot size by version: 105 gives 2188 and 16, 106 gives 2206 and
        ' 29, and 107 gives 2222 and 33. Any other version throws IndexOutOfRangeException.
        Dim hs = {2188, 2206, 2222}(version - 105), rs = {16, 29, 33}(version - 105)
        ' The folders go to their own stream first because the header must state the whole file
        ' length, which is hs plus the body length.
        Dim body As New MemoryStream, b As New BinaryWriter(body)
        For Each fo In spec.Split("|"c)
            ' RemoveEmptyEntries turns "Empty:" into a folder with zero channels rather than a
            ' parse error on an empty string.
            Dim chans = Array.ConvertAll(fo.Split(":"c)(1).Split({","c}, StringSplitOptions.RemoveEmptyEntries), AddressOf Integer.Parse)
            ' A folder record is an Int32 length, a 128-byte caption, an Int32 count and then the
            ' slots. Since 4 + 128 + 4 = 136, "News:1,3" in version 107 states 136 + 2 * 33 = 202.
            b.Write(136 + rs * chans.Length) : b.Write(Caption(fo.Split(":"c)(0))) : b.Write(chans.Length)
            For Each n In chans
                ' Six UInt16 values (TID, SID, SatPos, LNB, NID, PCR) plus the Int32 frequency
                ' make up the 16-byte slot of version 105.
                For Each v In {1100 + n, 200 + n, 192, 1, 1, 0}
                    b.Write(CUShort(v))
                Next
                b.Write(Freq(n))
                ' In a one-line If, both colon-joined writes are conditional. The Int32 256 and rs
                ' - 20 zero bytes fill the slot: 16 + 4 + 9 = 29 for version 106 and 16 + 4 + 13 =
                ' 33 for version 107.
                If rs > 16 Then b.Write(256) : b.Write(New Byte(rs - 21) {})
            Next
        Next
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        ' The header starts with five Int32s: the ID &H42DFBC3A (which the form shows as
        ' 1121958970), the version, the header size, the whole file length and the folder count.
        w.Write(&H42DFBC3A) : w.Write(version) : w.Write(hs) : w.Write(CInt(hs + body.Length)) : w.Write(spec.Split("|"c).Length)
        ' These are the five Int32 settings at offsets 20 to 36, which the header-settings test
        ' reads back after toggling.
        For Each v In {1, 0, 1, 1, 1}
            w.Write(v)
        Next
        ' The 128-byte title at offset 40 and the 2000 zero bytes end at 2168. The five Int32s
        ' after them fill 2168 to 2187, so a version 105 header is exactly full at 2188.
        w.Write(Caption(title)) : w.Write(New Byte(1999) {}) : w.Write(0) : w.Write(2) : w.Write(1) : w.Write(0) : w.Write(1)
        ' Versions 106 and 107 add 2 + 2 + 1 + 4 = 9 bytes, bringing the header to 2197.
        If version > 105 Then w.Write(CShort(1)) : w.Write(CShort(192)) : w.Write(CByte(1)) : w.Write(256)
        ' The header is zero-padded up to hs: 9 bytes for version 106, 25 for 107, and an empty
        ' array (upper bound -1) for 105.
        w.Write(New Byte(hs - CInt(ms.Length) - 1) {})
        w.Write(body.ToArray())
        Return ms.ToArray()
    End Function

    Private Shared Function Caption(s As String) As Byte()
        ' This gives 64 UTF-16 characters, which is 128 bytes. A longer string is not cut and
        ' would make a caption wider than 128 bytes.
        Return Encoding.Unicode.GetBytes(s.PadRight(64, ChrW(0)))
    End Function

    ''' <summary>The tree as shown, without NUL padding: "Folder: ch, ch | Folder2: ch | Empty:".</summary>
    Private Shared Function Shown(f As form_progedit) As String
        Dim parts As New List(Of String)
        ' Nodes(0) is the root named after the tree; its children are the folders, and their
        ' children are the channels.
        For Each fo As TreeNode In f.TreeView_ChannelTree.Nodes(0).Nodes
            Dim chans As New List(Of String)
            For Each c As TreeNode In fo.Nodes
                ' Node texts keep the NUL padding of stored captions, so it is trimmed for
                ' readable comparisons.
                chans.Add(c.Text.TrimEnd(ChrW(0)))
            Next
            ' The outer TrimEnd drops the space left after the colon of an empty folder, giving
            ' "Empty:" rather than "Empty: ".
            parts.Add((fo.Text.TrimEnd(ChrW(0)) & ": " & String.Join(", ", chans)).TrimEnd())
        Next
        Return String.Join(" | ", parts)
    End Function

    Private Shared Sub OpenTree(f As form_progedit, name As String)
        ' The name box chooses the file, and the tests rely on its extension (.tree, .xml or .txt)
        ' to pick the format.
        f.t_FileName_channeltree.Text = InFolder(name)
        f.bt_Open_channeltree.PerformClick()
    End Sub

    Private Shared Sub SaveTree(f As form_progedit, name As String)
        f.t_FileName_channeltree.Text = InFolder(name)
        f.bt_Save_channeltree.PerformClick()
    End Sub

    ''' <summary>Selects the tree node at these child indices below the root.</summary>
    Private Shared Sub Pick(f As form_progedit, ParamArray path As Integer())
        ' With no indices the root itself stays selected, which one test uses to add a folder at
        ' the top level.
        Dim n = f.TreeView_ChannelTree.Nodes(0)
        For Each k In path
            n = n.Nodes(k)
        Next
        f.TreeView_ChannelTree.SelectedNode = n
    End Sub

    Private Shared Sub PickList(f As form_progedit, ParamArray chans As Integer())
        For Each it As ListViewItem In f.listview_channel.Items
            ' Rows not in chans are deselected, so the selection is exactly the given channels.
            ' The first column must parse as an integer or CInt throws.
            it.Selected = Array.IndexOf(chans, CInt(it.Text)) >= 0
        Next
    End Sub

    ''' <summary>
    ''' The test runs once for version 107 with 33-byte slots and once for version 105 with 16-byte
    ''' slots.
    ''' </summary>
    <Theory>
    <InlineData(107)>
    <InlineData(105)>
    Public Sub TreeOpensMatchedToTheListAndSavesTheSameBytes(version As Integer)
        WithForm(Sub(f)
                     OpenList(f, 4)
                     ' Channel 9 is absent from the 4-channel list, so it must be kept as an
                     ' unmatched entry.
                     Dim data = TreeBytes(version, "News:1,3|Sport:2,9")
                     File.WriteAllBytes(InFolder("a.tree"), data)
                     OpenTree(f, "a.tree")
                     ' The unmatched channel is shown by its stored fields: SatPos 0192, LNB 01,
                     ' frequency 12425824, SID 00209, TID 01109, NID 00001 and PCR 00000.
                     Assert.Equal("News: Ch 1, Ch 3 | Sport: Ch 2, Not found in channel list -> 0192_01_12425824_00209_01109_00001_00000", Shown(f))
                     Pick(f, 0, 1)
                     ' Selecting the second channel of News, which is Ch 3, selects list row 3.
                     Assert.Equal(3, CInt(f.listview_channel.SelectedItems(0).Text))
                     SaveTree(f, "b.tree")
                     ' Saving must reproduce the opened bytes exactly, including the unmatched
                     ' slot and header fields the form never shows.
                     Assert.Equal(data, File.ReadAllBytes(InFolder("b.tree")))
                     Assert.Equal({"ID:1121958970", CStr(version)}, {f.l_ID_Tree.Text, f.l_Version_Tree.Text})
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub NewTreeWithFoldersAndMovedChannelsSavesInTheShownOrder()
        WithForm(Sub(f)
                     OpenList(f, 4)
                     ' The queued answer names the new tree, which starts with a single folder,
                     ' "New Folder".
                     Answers.Enqueue("Mine")
                     f.bt_treefolder_new.PerformClick()
                     ' With a folder selected, Add inserts the new folder before it.
                     Pick(f, 0) : f.t_treefolder.Text = "Second" : f.bt_treefolder_add.PerformClick()
                     Assert.Equal("Second: | New Folder:", Shown(f))
                     Pick(f, 0) : PickList(f, 1, 2) : f.bt_right.PerformClick()
                     ' Ch 3 is appended after the channels already in the folder.
                     Pick(f, 0) : PickList(f, 3) : f.bt_right.PerformClick()
                     Assert.Equal("Second: Ch 1, Ch 2, Ch 3 | New Folder:", Shown(f))
                     ' Up on Ch 3 gives Ch 1, Ch 3, Ch 2, and then Down on Ch 1 gives Ch 3, Ch 1,
                     ' Ch 2.
                     Pick(f, 0, 2) : f.bt_up.PerformClick()
                     Pick(f, 0, 0) : f.bt_down.PerformClick()
                     ' Down on the last channel of a folder moves it into the next folder.
                     Pick(f, 0, 2) : f.bt_down.PerformClick()
                     Assert.Equal("Second: Ch 3, Ch 1 | New Folder: Ch 2", Shown(f))
                     ' Ch 3 leaves the tree while the list has Ch 4 selected.
                     Pick(f, 0, 0) : PickList(f, 4) : f.bt_left.PerformClick()
                     ' Change renames the selected folder in place, whereas Add inserts a new one.
                     Pick(f, 1) : f.t_treefolder.Text = "Third" : f.bt_treefolder_change.PerformClick()
                     Pick(f, 1) : f.t_treefolder.Text = "Gone" : f.bt_treefolder_add.PerformClick()
                     Assert.Equal("Second: Ch 1 | Gone: | Third: Ch 2", Shown(f))
                     ' Left with a folder selected removes the folder itself.
                     Pick(f, 1) : f.bt_left.PerformClick()
                     ' Up on the first channel of a folder moves it to the end of the folder
                     ' above, leaving "Second: Ch 1, Ch 2 | Third:". The three folder moves that
                     ' follow swap the folders back and forth, ending with Third first.
                     Pick(f, 1, 0) : f.bt_up.PerformClick()
                     Pick(f, 0) : f.bt_down.PerformClick()
                     Pick(f, 1) : f.bt_up.PerformClick()
                     Pick(f, 0) : f.bt_down.PerformClick()
                     Assert.Equal("Third: | Second: Ch 1, Ch 2", Shown(f))
                     ' Clicking the caption label asks for the tree title, which the queued answer
                     ' supplies.
                     Answers.Enqueue("Renamed") : Click(f.la_caption_Tree)
                     ' Saving and reopening proves that the shown order, including the empty
                     ' folder, is what gets written.
                     SaveTree(f, "n.tree") : OpenTree(f, "n.tree")
                     Assert.Equal("Third: | Second: Ch 1, Ch 2", Shown(f))
                     Assert.Equal("Renamed", f.l_caption_Tree.Text.TrimEnd(ChrW(0)))
                     ' The last column of each list row, taken in channel order, tells whether
                     ' that channel is in the tree.
                     Dim inTree = From it As ListViewItem In f.listview_channel.Items Order By CInt(it.Text) Select it.SubItems(it.SubItems.Count - 1).Text
                     ' Ch 3, which was removed while Ch 4 was selected in the list, is expected as
                     ' "???" rather than "No", even after reopening.
                     Assert.Equal({"Yes", "Yes", "???", "No"}, inTree.ToArray())
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EmptyFolderOfASavedNewTreeTakesAChannelAndSavesAtItsLength()
        WithForm(Sub(f)
                     OpenList(f, 2)
                     Answers.Enqueue("Mine")
                     f.bt_treefolder_new.PerformClick()
                     ' Saving and reopening first makes the folder an empty one read from disk,
                     ' not one created in memory.
                     SaveTree(f, "e.tree") : OpenTree(f, "e.tree")
                     Pick(f, 0) : PickList(f, 2) : f.bt_right.PerformClick()
                     SaveTree(f, "f.tree")
                     ' One folder header and one version 107 slot give 2222 + 136 + 33 = 2391
                     ' bytes.
                     Assert.Equal(2222 + 136 + 33, New FileInfo(InFolder("f.tree")).Length)
                     OpenTree(f, "f.tree")
                     Assert.Equal("New Folder: Ch 2", Shown(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub EmptyFoldersTakeTheRecordSizeOfTheirTree()
        WithForm(Sub(f)
                     OpenList(f, 2)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(105, "Empty:|News:1"))
                     OpenTree(f, "a.tree")
                     ' The per-channel size label reflects the 16-byte slot of this version 105
                     ' tree.
                     Assert.Equal("/ 16", f.l_structure_treeperchannel.Text)
                     Pick(f, 0) : PickList(f, 2) : f.bt_right.PerformClick()
                     SaveTree(f, "b.tree")
                     ' The added channel takes the tree's own 16-byte slot, so the file equals a
                     ' version 105 tree built with it.
                     Assert.Equal(TreeBytes(105, "Empty:2|News:1"), File.ReadAllBytes(InFolder("b.tree")))
                     ' A tree with no channel at all: the size of its version.
                     File.WriteAllBytes(InFolder("c.tree"), TreeBytes(106, "Empty:"))
                     OpenTree(f, "c.tree")
                     Pick(f, 0) : PickList(f, 1) : f.bt_right.PerformClick()
                     SaveTree(f, "d.tree")
                     ' With no channel to measure, the 29-byte slot of version 106 is used.
                     Assert.Equal(TreeBytes(106, "Empty:1"), File.ReadAllBytes(InFolder("d.tree")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub FolderAddedToATreeEmptiedOfFoldersIsNamedFromTheFolderBoxNotTheButton()
        WithForm(Sub(f)
                     OpenList(f, 1)
                     ' The title is 64 spaces, a full-width caption with no NUL in it.
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "Only:1", Space(64)))
                     OpenTree(f, "a.tree")
                     ' Removing the only folder leaves the root with no children.
                     Pick(f, 0) : f.bt_left.PerformClick()
                     ' With only the root selected and nothing typed into the folder box by the
                     ' test, the added folder is expected to be named "New Folder".
                     Pick(f) : f.bt_treefolder_add.PerformClick()
                     Assert.Equal("New Folder:", Shown(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub HeaderSettingsAreSavedAndADynamicTreeIsReadOnly()
        WithForm(Sub(f)
                     OpenList(f, 1)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1"))
                     OpenTree(f, "a.tree")
                     ' Answering No to the prompt leaves the favourites type checked.
                     Answers.Enqueue(DialogResult.No) : f.c_type_dyn.PerformClick()
                     Assert.Equal({True, False}, {f.c_type_fav.Checked, f.c_type_dyn.Checked})
                     Answers.Enqueue(DialogResult.Yes) : f.c_type_dyn.PerformClick()
                     ' In a dynamic tree this move is refused, which raises the third message.
                     Pick(f, 0) : PickList(f, 1) : f.bt_right.PerformClick()
                     Click(f.c_deleterequest_Tree) : Click(f.c_shownumber_Tree) : Click(f.c_localnumber_Tree) : Click(f.c_channeltype_Radio)
                     f.ComboBox_Group.SelectedIndex = 4 : f.ComboBox_Sort.SelectedIndex = 0
                     SaveTree(f, "b.tree")
                     Dim h = File.ReadAllBytes(InFolder("b.tree"))
                     ' Five settings at offsets 20 to 36 and four at 2172 to 2184 are read back as
                     ' Int32. TreeBytes had written {1, 0, 1, 1, 1} and {2, 1, 0, 1} at those
                     ' places.
                     Assert.Equal({0, 1, 1, 0, 1, -1, 4, 1, 0}, Array.ConvertAll({20, 24, 28, 32, 36, 2172, 2176, 2180, 2184}, Function(o) BitConverter.ToInt32(h, o)))
                     ' The length of a tree with one folder and one channel shows that the refused
                     ' move added nothing.
                     Assert.Equal(2222 + 136 + 33, h.Length)
                     ' There are two messages from the type prompts plus the read-only notice.
                     Assert.Equal(3, Messages.Count)
                     Assert.StartsWith("*Dynamic channel list trees* are *readonly* !", Messages(2))
                 End Sub)
    End Sub

    <Fact>
    Public Sub TreeSavedAsXmlAndTxtAndOpenedAgainThroughTheDialogs()
        WithForm(Sub(f)
                     OpenList(f, 3)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1,3|Sport:2"))
                     OpenTree(f, "a.tree")
                     ' Save As, with x.xml answered to its dialog, writes the XML form.
                     Answers.Enqueue(InFolder("x.xml")) : f.bt_SaveExplore_channeltree.PerformClick()
                     SaveTree(f, "x.txt")
                     ' The text export follows the ini text passed to WithForm: separator ";" and
                     ' the fields Bouqet_Name and Caption. It writes one line per channel, with
                     ' each field followed by the separator.
                     Assert.Equal("News;Ch 1;" & vbLf & "News;Ch 3;" & vbLf & "Sport;Ch 2;" & vbLf, File.ReadAllText(InFolder("x.txt")))
                     ' serviceID and tsid are written as four hex digits: for Ch 3, SID 203 is
                     ' 00cb and TID 1103 is 044f.
                     Assert.Contains("<channel serviceID=""00cb"" name=""Ch 3"" tsid=""044f"" onid=""0001"" sat=""192""/>", File.ReadAllText(InFolder("x.xml")))
                     f.t_FileName_channeltree.Text = InFolder("a.tree")
                     ' Open As reads the file answered to its dialog, not the one named in the
                     ' box.
                     Answers.Enqueue(InFolder("x.xml")) : f.bt_OpenExplore_channeltree.PerformClick()
                     Assert.Equal("News: Ch 1, Ch 3 | Sport: Ch 2", Shown(f))
                     ' Cancelled Open As opens nothing, not even the name in the box.
                     f.t_FileName_channeltree.Text = InFolder("missing.tree")
                     Answers.Enqueue(DialogResult.Cancel) : f.bt_OpenExplore_channeltree.PerformClick()
                     Assert.Equal(InFolder("missing.tree"), f.t_FileName_channeltree.Text)
                     Assert.Empty(Messages)
                 End Sub, "start_exportseparator=;" & vbLf & "start_exportfield=Bouqet_Name" & vbLf & "start_exportfield=Caption" & vbLf)
    End Sub

    <Fact>
    Public Sub ConverterAndVersionStructureHeaderSizeLabelsSaveTheOlderLayouts()
        WithForm(Sub(f)
                     ' One list channel: with more channels than folders the converter reads past ChannelTree (checkProgDVB_Version).
                     OpenList(f, 1)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1|Sport:1"))
                     OpenTree(f, "a.tree")
                     ' The converter answer "3" turns the tree into the version 106 layout, which
                     ' matches TreeBytes(106) byte for byte.
                     Answers.Enqueue("3") : f.bt_VerConverterLabelTree.PerformClick()
                     SaveTree(f, "b.tree")
                     Assert.Equal(TreeBytes(106, "News:1|Sport:1"), File.ReadAllBytes(InFolder("b.tree")))
                     ' Setting version 105, a 136-byte folder with 16-byte slots, and a 2188-byte
                     ' header by hand yields the version 105 layout.
                     Answers.Enqueue("105") : Click(f.l_struktversion_tree)
                     Answers.Enqueue("136") : Answers.Enqueue("16") : Click(f.l_structure_changer_Tree)
                     Answers.Enqueue("2188") : Click(f.l_SizeID_Tree)
                     SaveTree(f, "c.tree")
                     Assert.Equal(TreeBytes(105, "News:1|Sport:1"), File.ReadAllBytes(InFolder("c.tree")))
                     Assert.Equal({"105", "2188", "136", "/ 16"}, {f.l_Version_Tree.Text, f.l_headersize_tree.Text, f.l_structure_tree.Text, f.l_structure_treeperchannel.Text})
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

    <Fact>
    Public Sub TreeWithRoundedChannelSlotsSavesAndATreeCutInItsHeaderIsRefused()
        WithForm(Sub(f)
                     OpenList(f, 2)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1,2"))
                     OpenTree(f, "a.tree")
                     ' 137 bytes a folder: the slot of the two channels, (137 + 2 * 33 - 136) / 2, rounds up to 34.
                     Answers.Enqueue("137") : Answers.Enqueue("33") : Click(f.l_structure_changer_Tree)
                     SaveTree(f, "b.tree") : OpenTree(f, "b.tree")
                     Assert.Equal("News: Ch 1, Ch 2", Shown(f))
                     ' A file cut at 2000 bytes ends inside the 2222-byte header.
                     File.WriteAllBytes(InFolder("c.tree"), TreeBytes(107, "News:1").Take(2000).ToArray())
                     OpenTree(f, "c.tree")
                     Assert.Equal({"File has an error - Item count does not match file size!", "Error while loading!"}, Messages.ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub XmlTreeWithoutBouquetsOpensEmptyAndALessThanSignInAFolderNameSavesAndOpensAgainAndALongerNameIsCutTo64()
        WithForm(Sub(f)
                     OpenList(f, 1)
                     File.WriteAllText(InFolder("e.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<zapit>" & vbLf & "</zapit>" & vbLf)
                     ' An XML file whose zapit root is empty opens as a tree without folders.
                     OpenTree(f, "e.xml")
                     SaveTree(f, "e.tree")
                     ' Saving a tree without folders only reports that there are no items.
                     Assert.Equal({"No items in file >" & InFolder("e.tree") & "<"}, Messages.ToArray())
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News<1:1"))
                     OpenTree(f, "a.tree")
                     SaveTree(f, "x.xml")
                     ' XDocument unescapes the attribute, so the folder name comes back with its <
                     ' sign.
                     Assert.Equal("News<1", Xml.Linq.XDocument.Load(InFolder("x.xml")).Root.Element("Bouquet").Attribute("name").Value)
                     OpenTree(f, "x.xml")
                     Assert.Equal("News<1: Ch 1", Shown(f))
                     ' The escaped name is replaced by 70 N characters to test the 64-character
                     ' limit on XML input.
                     File.WriteAllText(InFolder("y.xml"), File.ReadAllText(InFolder("x.xml")).Replace("News&lt;1", New String("N"c, 70)))
                     OpenTree(f, "y.xml")
                     Assert.Equal(New String("N"c, 64) & ": Ch 1", Shown(f))
                 End Sub)
    End Sub

    <Fact>
    Public Sub TreeSavedAsTxtWithNoListWritesALineForEachChannel()
        WithForm(Sub(f)
                     ' Tree mode is entered here without opening a list first.
                     f.bt_Manager_chanel_tree.PerformClick()
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(105, "News:1,2"))
                     ' The queued Yes answers a prompt raised by opening the tree with no list
                     ' loaded.
                     Answers.Enqueue(DialogResult.Yes) : OpenTree(f, "a.tree")
                     SaveTree(f, "a.txt")
                     ' Every channel is unmatched, so each line is its Not found text. Ch 1, for
                     ' example, has frequency 11901536, SID 201 and TID 1101.
                     Assert.Equal("Not found in channel list -> 0192_01_11901536_00201_01101_00001_00000" & vbLf & "Not found in channel list -> 0192_01_11967072_00202_01102_00001_00000" & vbLf, File.ReadAllText(InFolder("a.txt")))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ChannelListNamedAsATreeIsRefusedForItsId()
        WithForm(Sub(f)
                     OpenList(f, 1)
                     ' A channel list under a .tree name must be refused on its header ID.
                     File.Copy(InFolder("list.dat"), InFolder("a.tree"))
                     OpenTree(f, "a.tree")
                     ' An ID of 0x80000000 or more too; the tree opened before still saves.
                     File.WriteAllBytes(InFolder("b.tree"), TreeBytes(107, "News:1"))
                     OpenTree(f, "b.tree")
                     ' Four FF bytes make the ID 0xFFFFFFFF.
                     File.WriteAllBytes(InFolder("c.tree"), {&HFF, &HFF, &HFF, &HFF})
                     OpenTree(f, "c.tree")
                     SaveTree(f, "d.tree")
                     ' There are only two error pairs, so saving the earlier b.tree as d.tree adds
                     ' no message.
                     Assert.Equal({"File has an error - Wrong or unknown header-ID in file!", "Error while loading!", "File has an error - Wrong or unknown header-ID in file!", "Error while loading!"}, Messages.ToArray())
                 End Sub)
    End Sub

    <Fact>
    Public Sub TreeAndFolderNamesLongerThan64AreCutTo64()
        WithForm(Sub(f)
                     OpenList(f, 1)
                     ' name is 70 characters; with a one-letter prefix each input is 71 characters
                     ' and must be cut to 64.
                     Dim name = New String("x"c, 60) & "-long-name"
                     Answers.Enqueue("N" & name) : f.bt_treefolder_new.PerformClick()
                     Assert.Equal(("N" & name).Substring(0, 64), f.TreeView_ChannelTree.Nodes(0).Text)
                     Answers.Enqueue("T" & name) : Click(f.la_caption_Tree)
                     Pick(f, 0) : f.t_treefolder.Text = "C" & name : f.bt_treefolder_change.PerformClick()
                     ' Add inserts A before the renamed C folder, so A is the first folder after
                     ' reopening.
                     Pick(f, 0) : f.t_treefolder.Text = "A" & name : f.bt_treefolder_add.PerformClick()
                     SaveTree(f, "n.tree") : OpenTree(f, "n.tree")
                     Assert.Equal({"T", "A", "C"}.Select(Function(c) (c & name).Substring(0, 64)), {f.l_caption_Tree.Text, f.TreeView_ChannelTree.Nodes(0).Nodes(0).Text, f.TreeView_ChannelTree.Nodes(0).Nodes(1).Text})
                 End Sub)
    End Sub

    <Fact>
    Public Sub StructureChangeShowsTheLengthWithTheNewFolderSizeAndHeaderSizeStaysAnInt16()
        WithForm(Sub(f)
                     OpenList(f, 3)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1,3|Sport:2"))
                     OpenTree(f, "a.tree")
                     Answers.Enqueue("140") : Answers.Enqueue("33") : Click(f.l_structure_changer_Tree)
                     ' The length label uses the new folder size: 2222 + 2 * 140 + 3 * 33 = 2601.
                     Assert.Equal("/ " & (2222 + 2 * 140 + 3 * 33), f.l_fileposition_Tree.Text)
                     ' 40000 is above 32767, the Int16 maximum, so it is refused and the label
                     ' keeps 2222.
                     Answers.Enqueue("40000") : Click(f.l_SizeID_Tree)
                     Assert.Equal("2222", f.l_headersize_tree.Text)
                     Assert.Equal("Your input : -> 40000 <- is not valid." & vbLf & "Only digits are allowed and must in minimum 20 and at most 32767 !", Messages.Single())
                 End Sub)
    End Sub

    <Fact>
    Public Sub TreeListHasARowForEveryChannelOfEveryFolder()
        WithForm(Sub(f)
                     OpenList(f, 3)
                     File.WriteAllBytes(InFolder("a.tree"), TreeBytes(107, "News:1,3|Sport:2"))
                     OpenTree(f, "a.tree")
                     ' DisplayTree_List fills one row per channel, and column 2 holds the folder
                     ' name.
                     f.DisplayTree_List(False)
                     Assert.Equal({"News", "News", "Sport"}, (From it As ListViewItem In f.listview_tree_channel_in.Items Select it.SubItems(2).Text.TrimEnd(ChrW(0))).ToArray())
                     ' More folders than rows: the row kept from the tree shown before is capped by the rows.
                     File.WriteAllBytes(InFolder("b.tree"), TreeBytes(107, "A:|B:|C:1"))
                     OpenTree(f, "b.tree")
                     f.DisplayTree_List(False)
                     Assert.Equal(1, f.listview_tree_channel_in.Items.Count)
                 End Sub)
    End Sub

End Class
