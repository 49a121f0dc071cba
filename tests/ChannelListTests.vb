Imports System.Drawing
Imports System.Linq
Imports System.Reflection
Imports System.Text

''' <summary>
''' Drives the channel list editor form through its buttons, shortcut keys and clickable labels,
''' then checks the list view, header labels, collected messages and written files. Builder helpers
''' lay out .dat, .sdx, .dvb and .tree inputs byte by byte at fixed offsets. An XML constant serves
''' both as import input and as the exact expected output of an XML save. Each test writes its
''' inputs with Write, queues answers in Answers before the click that asks for them, and reads
''' results back through Captions, Col, Channels and Language. Channels reaches the form's private
''' Channel array by reflection, so renaming that field breaks both Channels and Language.
''' </summary>
Public Class ChannelListTests

    ''' <summary>One .dat record of the given size: ids, texts, one "deu" audio stream (PID 102).</summary>
    Friend Shared Function Rec(size As Integer, sid As Integer, caption As String, Optional pmt As Integer = 0) As Byte()
        ' The array is zero-filled to the given size. The last write ends at byte 836 (symbol rate
        ' at 833), so any size of 837 or more works, which covers the 884 and 886 used here.
        Dim b(size - 1) As Byte
        ' Writes v as a little-endian 16-bit value; CUShort throws for anything outside 0 to
        ' 65535, so sid and pmt must fit.
        Dim put = Sub(pos As Integer, v As Integer) BitConverter.GetBytes(CUShort(v)).CopyTo(b, pos)
        ' Offset 0 repeats the record's own size, so an 884-byte record says 884. Offset 2 holds
        ' the 1019 the import test reads back as 01019, offset 4 the SID, and offset 344 the PMT
        ' the duplicate test sees as 00500.
        put(0, size) : put(2, 1019) : put(4, sid) : put(6, 192) : put(10, 1) : put(12, 101) : put(342, 101) : put(344, pmt)
        ' A 32-bit value at 14, the same offset XmlSaveEscapesNamesAndWritesEachSatelliteOnce
        ' overwrites for each record.
        BitConverter.GetBytes(11836000).CopyTo(b, 14)
        ' The caption is UTF-16 from byte 18; the zero bytes after it are why Captions and Col
        ' trim trailing NULs.
        Encoding.Unicode.GetBytes(caption).CopyTo(b, 18)
        ' Provider text at 210, which OverwriteNamesFromATable expects to stay ARD when its table
        ' carries no provider.
        Encoding.Unicode.GetBytes("ARD").CopyTo(b, 210)
        Encoding.Unicode.GetBytes("TRANSPONDER").CopyTo(b, 274)
        ' One language entry, "deu" at 351 with PID 102 at 359; Language reads "deu" plus a NUL
        ' back from the first stream.
        b(349) = 1 : Encoding.ASCII.GetBytes("deu").CopyTo(b, 351) : put(359, 102) : b(829) = 1
        BitConverter.GetBytes(27500000).CopyTo(b, 833)
        Return b
    End Function

    Private Shared Function Write(name As String, data As Byte()) As String
        ' Both the write and the return go through InFolder, so callers get the full path they can
        ' pass to Open or queue as a dialog answer.
        File.WriteAllBytes(InFolder(name), data)
        Return InFolder(name)
    End Function

    Private Shared Sub Open(f As form_progedit, path As String)
        ' Loads through the name box and the Open button, so no dialog answer needs to be queued.
        f.t_FileName.Text = path
        f.bt_Open.PerformClick()
    End Sub

    Private Shared Function Col(f As form_progedit, row As Integer, c As Integer) As String
        ' Row and column are zero-based; trailing NULs from fixed-width record fields are dropped
        ' so the texts compare as plain strings.
        Return f.listview_channel.Items(row).SubItems(c).Text.TrimEnd(ChrW(0))
    End Function

    ''' <summary>One .sdx line in its fixed columns (name split over columns 44 and 116).</summary>
    Private Shared Function Sdx(name As String, sid As Integer) As String
        ' Starts as 120 spaces. Each put removes as many characters as it inserts, so the line
        ' keeps its length and columns stay 1-based as in the format.
        Dim s As New StringBuilder(New String(" "c, 120))
        Dim put = Sub(col As Integer, v As String) s.Remove(col - 1, v.Length).Insert(col - 1, v)
        ' A name of 8 characters or fewer leaves Mid empty, and putting an empty string changes
        ' nothing. For "Drei bis Neun", "Drei bis" goes to column 44 and " Neun" (five characters,
        ' from the space) to columns 116 to 120. A longer rest would run past the line and make
        ' Remove throw.
        put(9, "SA") : put(29, "T") : put(34, "011836000") : put(43, "0") : put(44, Left(name, 8)) : put(52, "0192")
        ' D5 pads the SID, so 3 becomes 00003, the text the import test reads back from column 14.
        put(70, "27500") : put(75, "3") : put(88, sid.ToString("D5")) : put(93, "00001") : put(98, "01019") : put(116, Mid(name, 9))
        Return s.ToString()
    End Function

    ''' <summary>One 64-byte .dvb record (big-endian values).</summary>
    Private Shared Function Dvb(name As String, sid As Integer) As Byte()
        Dim b(63) As Byte
        Encoding.ASCII.GetBytes("DVSO").CopyTo(b, 0)
        ' Values are stored high byte first: 11836 becomes 46 and 60 at bytes 8 and 9 (46 × 256 +
        ' 60), and 1019 becomes 3 and 251 at 30 and 31. The SID gets the single byte 5, so CByte
        ' throws above 255.
        b(5) = CByte(sid) : b(8) = 11836 \ 256 : b(9) = 11836 Mod 256 : b(30) = 1019 \ 256 : b(31) = 1019 Mod 256 : b(63) = 1
        ' A 32-byte name would overwrite the 1 at byte 63, and a longer one throws.
        Encoding.ASCII.GetBytes(name).CopyTo(b, 32)
        Return b
    End Function

    ''' <summary>A v107 .tree with one folder holding channel SID 1 of the lists above.</summary>
    Private Shared Function Tree() As Byte()
        ' A 2222-byte header, a 136-byte folder and one 33-byte channel entry give 2391 bytes.
        ' These are the "/ 2391" file position and the "/ 33" entry size the converter test
        ' expects.
        Dim b(2222 + 136 + 33 - 1) As Byte
        Dim put = Sub(pos As Integer, v As Integer) BitConverter.GetBytes(v).CopyTo(b, pos)
        ' Offset 8 holds 2222, where the folder starts, and offset 12 holds the whole file length.
        put(0, &H42DFBC3A) : put(4, 107) : put(8, 2222) : put(12, b.Length) : put(16, 1)
        ' At 2222 the folder stores its length including the channel entry (136 + 33 = 169), then
        ' its UTF-16 name "Fav".
        put(2222, 136 + 33) : Encoding.Unicode.GetBytes("Fav").CopyTo(b, 2226) : put(2354, 1)
        ' Each put writes four bytes, so 1019 at 2358, 1 at 2360 and 192 at 2362 overlap only in
        ' zero upper halves and leave 16-bit values. The fields sit at Rec's offsets 2, 4, 6, 10
        ' and 14 shifted by 2356, so the entry carries the TID, SID and frequency of record SID 1.
        put(2358, 1019) : put(2360, 1) : put(2362, 192) : put(2366, 1) : put(2370, 11836000)
        Return b
    End Function

    ''' <summary>
    ''' XmlImportSavesBackAsXmlAndAsTxtExport compares a save with this text exactly, so its tabs,
    ''' LF line ends and final newline are part of the expectation. Transponder id 03fb is 1019 in
    ''' hex, and with service_id 0002 it matches the records OverwriteNamesFromATable targets.
    ''' </summary>
    Private Const Zapit As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<zapit>" & vbLf &
        vbTab & "<sat name=""Astra 19.2E"" diseqc=""0"">" & vbLf &
        vbTab & vbTab & "<transponder id=""03fb"" onid=""0001"" frequency=""11836000"" inversion=""2"" symbol_rate=""27500000"" fec_inner=""3"" polarization=""0"">" & vbLf &
        vbTab & vbTab & vbTab & "<channel service_id=""0002"" action=""add"" name=""Neu"" service_type=""01""/>" & vbLf &
        vbTab & vbTab & "</transponder>" & vbLf & vbTab & "</sat>" & vbLf & "</zapit>" & vbLf

    Private Shared Function Channels(f As form_progedit) As form_progedit.TChannelInfoStruct()
        ' If the field is renamed, GetField returns Nothing and GetValue throws; the cast also
        ' needs the field to hold exactly this array type.
        Return CType(GetType(form_progedit).GetField("Channel", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), form_progedit.TChannelInfoStruct())
    End Function

    ''' <summary>The first stream's language of channel i, read from the field: Mono's t_lng stops at the first NUL.</summary>
    Private Shared Function Language(f As form_progedit, i As Integer) As String
        ' The field packs ASCII bytes two per UTF-16 character. Turning it back into bytes and
        ' decoding them gives one character per byte, so "deu" and its NUL read as "deu" &
        ' ChrW(0).
        Return Encoding.UTF8.GetString(Encoding.Unicode.GetBytes(Channels(f)(i).m_LngStreams(0).m_Language))
    End Function

    Private Shared Function Captions(f As form_progedit) As String()
        ' Column 4 holds the caption; rows come in list-view order, so a sort shows up here.
        Return f.listview_channel.Items.Cast(Of ListViewItem).Select(Function(r) r.SubItems(4).Text.TrimEnd(ChrW(0))).ToArray()
    End Function

    <Fact>
    Public Sub OpenFillsListHeaderLabelsAndLanguage()
        WithForm(Sub(f)
                     f.t_FileName.Text = Write("a.dat", Dat(Rec(886, 1, "Das Erste"), Rec(886, 2, "ZDF")))
                     ' Ctrl+O loads the file named in the box, as the Open button does.
                     KeyUp(f, Keys.Control Or Keys.O)
                     Assert.Empty(Messages)
                     Assert.Equal({"Das Erste", "ZDF"}, Captions(f))
                     ' A 20-byte header plus 2 × 886 gives the 1792 shown as file position.
                     Assert.Equal({"ID:22DFBC3B", "114", "20", "886", "2", "/ 1792"}, {f.l_ID.Text, f.l_Version.Text, f.l_headersize.Text, f.l_structure.Text, f.lbl_Items.Text, f.l_fileposition.Text})
                     Assert.Equal("ProgDVB Ver" & vbLf & "5.07 - 5.xx", f.l_ProgDVB_Version.Text)
                     ' Index 2 is the second of two loaded channels, so loaded channels occupy
                     ' slots from 1.
                     Assert.Equal("deu" & ChrW(0), Language(f, 2))
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpenAndImportRefuseAFileWithAWrongID()
        WithForm(Sub(f)
                     Dim data = Dat(Rec(886, 1, "Eins"))
                     ' Zeroing byte 0 changes the low byte of the little-endian header ID.
                     data(0) = 0
                     Open(f, Write("a.dat", data))
                     Assert.Equal({"File has an error - Wrong or unknown header-ID in file!", "Error while loading!"}, Messages.ToArray())
                     Assert.Equal("Error", f.l_workstat.Text)
                     ' An ID of 0x80000000 or more gets the same message.
                     data(3) = &HFF
                     ' The second open adds two more messages and the import one more, so the
                     ' import shows only the header message: 2 + 2 + 1 = 5.
                     Open(f, Write("b.dat", data))
                     Answers.Enqueue(InFolder("b.dat"))
                     f.bt_Import.PerformClick()
                     Assert.Equal(5, Messages.Count)
                     Assert.Equal("File has an error - Wrong or unknown header-ID in file!", Messages(4))
                     ' The wrong ID stays in the header: add, sort and save go on, and the save writes it.
                     f.bt_Add.PerformClick()
                     Open(f, InFolder("b.dat"))
                     Raise(f.listview_channel, "OnColumnClick", New ColumnClickEventArgs(4))
                     f.t_FileName.Text = InFolder("c.dat")
                     f.bt_Save.PerformClick()
                     ' Byte 0 is still 00 and byte 3 is FF, while bytes 1 and 2 keep BC and DF, so
                     ' the little-endian ID reads FFDFBC00.
                     Assert.Equal(&HFFDFBC00UI, BitConverter.ToUInt32(File.ReadAllBytes(InFolder("c.dat")), 0))
                 End Sub)
    End Sub

    <Theory>
    <InlineData(886)>
    <InlineData(884)>
    Public Sub SaveThenOpenKeepsTheBytes(size As Integer)
        ' Loaded at start from ProgEdit.ini, so no converter run sets the default record size.
        Dim data = Dat(Rec(size, 1, "Eins"), Rec(size, 2, "Zwei"), Rec(size, 3, "Drei"))
        ' A unique temp name outside InFolder keeps the start-up list apart from b.dat; it is
        ' deleted once the form has closed.
        Dim a = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dat")
        File.WriteAllBytes(a, data)
        WithForm(Sub(f)
                     f.t_FileName.Text = InFolder("b.dat")
                     KeyUp(f, Keys.Control Or Keys.S)
                     ' Ctrl+S writes the list loaded at start, and for both record sizes the bytes
                     ' must equal the input exactly.
                     Assert.Equal(data, File.ReadAllBytes(InFolder("b.dat")))
                     Open(f, InFolder("b.dat"))
                     Assert.Equal({"Eins", "Zwei", "Drei"}, Captions(f))
                 End Sub, "start_commandlinemodus=1" & vbLf & "start_channellistfile=" & a & vbLf)
        File.Delete(a)
    End Sub

    <Fact>
    Public Sub DialogsOpenAsExploreAndSaveAs()
        WithForm(Sub(f)
                     Dim a = Write("a.dat", Dat(Rec(886, 1, "Eins")))
                     f.t_FileName.Text = "keep.dat"
                     Answers.Enqueue(a)
                     ' Open-explore loads the chosen file but leaves the name box unchanged.
                     f.bt_OpenExplore.PerformClick()
                     Assert.Equal({"Eins"}, Captions(f))
                     Assert.Equal("keep.dat", f.t_FileName.Text)
                     Answers.Enqueue(InFolder("b.dat"))
                     f.bt_SaveExplore.PerformClick()
                     ' Saving an unchanged list through the dialog reproduces the opened file byte
                     ' for byte.
                     Assert.Equal(File.ReadAllBytes(a), File.ReadAllBytes(InFolder("b.dat")))
                     Answers.Enqueue(a)
                     ' Explore only fills the name box with the chosen path.
                     f.bt_Explore.PerformClick()
                     Assert.Equal(a, f.t_FileName.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub XmlImportSavesBackAsXmlAndAsTxtExport()
        ' Every export field is followed by the separator, which gives the trailing semicolon in
        ' the expected text line.
        Dim ini = "start_exportseparator=;" & vbLf & "start_exportfield=#" & vbLf & "start_exportfield=Caption" & vbLf & "start_exportfield=SID" & vbLf & "start_exportfield=Action" & vbLf
        WithForm(Sub(f)
                     Answers.Enqueue(Write("a.xml", Encoding.UTF8.GetBytes(Zapit)))
                     f.bt_Import.PerformClick()
                     Assert.Equal({"Neu"}, Captions(f))
                     f.t_FileName.Text = InFolder("b.xml")
                     f.bt_Save.PerformClick()
                     ' The same list saves as XML or as text depending on the name's extension.
                     Assert.Equal(Zapit, File.ReadAllText(InFolder("b.xml")))
                     f.t_FileName.Text = InFolder("b.txt")
                     f.bt_Save.PerformClick()
                     ' The fields come out as index 1, the caption, the SID padded to five digits
                     ' and the action in capitals.
                     Assert.Equal("1;Neu;00002;ADD;" & vbLf, File.ReadAllText(InFolder("b.txt")))
                 End Sub, ini)
    End Sub

    <Fact>
    Public Sub XmlSaveEscapesNamesAndWritesEachSatelliteOnce()
        ' LNB 0 at 12000 MHz, LNB 1 at 11000 MHz, LNB 0 at 12500 MHz
        Dim recs = {Rec(886, 1, "Tom & Jerry <1>"), Rec(886, 2, "Zwei"), Rec(886, 3, "Drei")}, lnb = {0, 1, 0}, freq = {12000000, 11000000, 12500000}
        For i = 0 To 2
            BitConverter.GetBytes(CUShort(lnb(i))).CopyTo(recs(i), 8)
            BitConverter.GetBytes(freq(i)).CopyTo(recs(i), 14)
            ' The whole 64-byte field is cleared so the longer "TRANSPONDER" leaves no tail behind
            ' the new names.
            Array.Clear(recs(i), 274, 64)
            ' The LNB 0 records share a name full of XML special characters, which XDocument.Load
            ' can parse only if the save escaped them.
            Encoding.Unicode.GetBytes(If(lnb(i) = 0, "Sat ""A"" & <B>", "Two")).CopyTo(recs(i), 274)
        Next
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(recs)))
                     f.t_FileName.Text = InFolder("b.xml")
                     f.bt_Save.PerformClick()
                     Dim sats = Xml.Linq.XDocument.Load(InFolder("b.xml")).Root.Elements("sat").ToArray()
                     ' Three records give two sat elements: records 1 and 3 share LNB 0 and the
                     ' name, so they fall under one sat.
                     Assert.Equal({"Sat ""A"" & <B>", "Two"}, sats.Select(Function(e) e.Attribute("name").Value))
                     ' Descendants collects channels at any depth, whichever transponder element
                     ' holds them.
                     Assert.Equal({"Tom & Jerry <1>", "Drei"}, sats(0).Descendants("channel").Select(Function(e) e.Attribute("name").Value))
                 End Sub)
    End Sub

    <Fact>
    Public Sub NewListEmptiesTheList()
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"))))
                     ' Yes is queued for the question New asks before it clears the list.
                     Answers.Enqueue(DialogResult.Yes)
                     f.bt_channellist_new.PerformClick()
                     Assert.Empty(f.listview_channel.Items)
                     ' The ID and record size stay from the opened file, while the count and
                     ' position drop to 0.
                     Assert.Equal({"ID:22DFBC3B", "0", "/ 0", "886"}, {f.l_ID.Text, f.lbl_Items.Text, f.l_fileposition.Text, f.l_structure.Text})
                 End Sub)
    End Sub

    <Theory>
    <InlineData("dat")>
    <InlineData("sdx")>
    <InlineData("dvb")>
    <InlineData("chl")>
    Public Sub ImportAppendsToTheList(ext As String)
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"))))
                     ' The .dat import brings 884-byte records into an 886-byte list; .chl gets an
                     ' empty file.
                     Dim data As Byte() = If(ext = "dat", Dat(Rec(884, 2, "Zwei"), Rec(884, 3, "Drei")),
                         If(ext = "sdx", Encoding.ASCII.GetBytes(Sdx("Zwei", 2) & vbCrLf & Sdx("Drei bis Neun", 3) & vbCrLf),
                         If(ext = "dvb", Dvb("Zwei", 2).Concat(Dvb("Drei", 3)).ToArray(), {})))
                     Answers.Enqueue(Write("b." & ext, data))
                     f.bt_Import.PerformClick()
                     Assert.True(f.listview_channel.Visible)
                     If ext = "chl" Then
                         Assert.Equal({"Not ready in this version!"}, Messages.ToArray())
                         Assert.Equal({"Eins"}, Captions(f))
                     Else
                         Assert.Equal({"Eins", "Zwei", If(ext = "sdx", "Drei bis Neun", "Drei")}, Captions(f))
                         ' Row 2 is the third channel. Its ids must read 00003, 01019 and 00001
                         ' whatever the source format.
                         Assert.Equal({"00003", "01019", "00001", "False"}, {Col(f, 2, 14), Col(f, 2, 15), Col(f, 2, 16), Col(f, 2, 22)})
                         ' Only the .dat source carries a language stream, so the language is
                         ' checked only there.
                         If ext = "dat" Then Assert.Equal("deu" & ChrW(0), Language(f, 3))
                     End If
                 End Sub)
    End Sub

    <Fact>
    Public Sub ImportOfAMalformedFileEndsLikeTheOtherErrors()
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"))))
                     ' "zz" as service_id is no hex number.
                     Answers.Enqueue(Write("b.xml", Encoding.UTF8.GetBytes(Zapit.Replace("0002", "zz"))))
                     f.bt_Import.PerformClick()
                     ' A name table line without its quoted names, for Overwrite names.
                     Answers.Enqueue(Write("n.txt", Encoding.ASCII.GetBytes("7 1 1019 1 1" & vbLf)))
                     f.bt_overwritenames.PerformClick()
                     ' The bad XML import and the name table line without quoted names each give
                     ' the same read error.
                     Assert.Equal(2, Messages.Count)
                     Assert.All(Messages, Sub(m) Assert.Equal("File reading error !" & vbLf & "Can it be that the file is corrupted ?", m))
                     Assert.True(f.listview_channel.Visible AndAlso f.GroupBox_ChannelProperties.Visible)
                     Assert.Equal("Error", f.l_workstat.Text)
                     Assert.Equal({"Eins"}, Captions(f))
                 End Sub)
    End Sub

    <Theory>
    <InlineData("txt")>
    <InlineData("xml")>
    Public Sub OverwriteNamesFromATable(ext As String)
        WithForm(Sub(f)
                     ' The matched channel is the 100th, and the names are longer than their fields.
                     Open(f, Write("a.dat", Dat(Enumerable.Range(1, 100).Select(Function(i) Rec(886, If(i = 100, 2, 1), "Eins")).ToArray())))
                     Dim name = "Neu" & New String("u"c, 70), prov = "Prov" & New String("v"c, 40)
                     ' The text line holds the index, NID 1, TID 1019, SID 2 and sat 1, then the
                     ' quoted provider and name; the XML form matches through transponder 03fb and
                     ' service_id 0002.
                     Dim table = If(ext = "txt", "# index NID TID SID sat provider name" & vbLf & "7 1 1019 2 1 """ & prov & """ """ & name & """" & vbLf, Zapit.Replace("Neu", name))
                     Answers.Enqueue(Write("n." & ext, Encoding.ASCII.GetBytes(table)))
                     f.bt_overwritenames.PerformClick()
                     ' Skip(98) leaves rows 99 and 100; the 73-character name is cut to 64.
                     Assert.Equal({"Eins", Left(name, 64)}, Captions(f).Skip(98))
                     ' From the text table the 44-character provider is cut to 32; the XML table
                     ' has no provider, so ARD stays.
                     Assert.Equal(If(ext = "txt", Left(prov, 32), "ARD"), Col(f, 99, 6))
                     ' 20 + 100 × 886 = 88620: overwriting names keeps the record size.
                     Assert.Equal("/ " & (20 + 100 * 886), f.l_fileposition.Text)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OverwriteNamesWithNoListEndsLikeTheOtherErrors()
        WithForm(Sub(f)
                     Dim table = Write("n.txt", Encoding.ASCII.GetBytes("7 1 1019 2 1 ""Prov"" ""Neu"""))
                     Answers.Enqueue(table)
                     f.bt_overwritenames.PerformClick()
                     Assert.Equal({"No channels in list - Load channel list before you can overwrite channelnames !"}, Messages.ToArray())
                     Assert.True(f.listview_channel.Visible AndAlso f.GroupBox_ChannelProperties.Visible)
                     Assert.Equal("Error", f.l_workstat.Text)
                     File.WriteAllText(table, "")
                 End Sub)
    End Sub

    <Fact>
    Public Sub VersionConverterRewritesListAndLoadedTree()
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"), Rec(886, 2, "Zwei"))))
                     f.bt_Manager_chanel_tree.PerformClick()
                     f.t_FileName_channeltree.Text = Write("a.tree", Tree())
                     f.bt_Open_channeltree.PerformClick()
                     Assert.Empty(Messages)
                     f.bt_Manager_chanel_tree.PerformClick()
                     ' Answer 4 gives 884-byte records (20 + 2 × 884 = 1788) and 33-byte tree
                     ' entries, while the tree stays at version 107 and 2391 bytes.
                     Answers.Enqueue("4")
                     f.bt_VerConverterLabel.PerformClick()
                     Assert.Equal({"884", "/ 1788", "107", "/ 33", "/ 2391"}, {f.l_structure.Text, f.l_fileposition.Text, f.l_Version_Tree.Text, f.l_structure_treeperchannel.Text, f.l_fileposition_Tree.Text})
                     Assert.Equal("ProgDVB Ver" & vbLf & "4.83 - 5.06", f.l_ProgDVB_Version.Text)
                     Answers.Enqueue("3")
                     ' Clicking the ProgDVB label runs the converter too: answer 3 gives 876-byte
                     ' records and 29-byte tree entries.
                     Click(f.l_ProgDVB_Version)
                     Assert.Equal({"876", "/ 29"}, {f.l_structure.Text, f.l_structure_treeperchannel.Text})
                 End Sub)
    End Sub

    <Fact>
    Public Sub StructureVersionAndHeaderSizeLabels()
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"), Rec(886, 2, "Zwei"))))
                     Answers.Enqueue("868")
                     Click(f.l_structure_changer)
                     Answers.Enqueue("113")
                     Click(f.l_struktversion)
                     Answers.Enqueue("24")
                     Click(f.l_SizeID)
                     ' The accepted values 868, 113 and 24 give 24 + 2 × 868 = 1760.
                     Assert.Equal({"868", "113", "24", "/ 1760"}, {f.l_structure.Text, f.l_Version.Text, f.l_headersize.Text, f.l_fileposition.Text})
                     Answers.Enqueue("800")
                     Click(f.l_structure_changer)
                     Answers.Enqueue("40000")
                     Click(f.l_structure_changer)
                     Answers.Enqueue("40000")
                     Click(f.l_SizeID)
                     ' Each rejected entry raises one message quoting its value after the first "
                     ' -> " or " <- ", which Split(...)(1) picks out; the accepted entries raised
                     ' none.
                     Assert.Equal({"800", "40000", "40000"}, Messages.Select(Function(m) m.Split({" -> ", " <- "}, StringSplitOptions.None)(1)))
                     ' Rejected values leave the labels at their last accepted values.
                     Assert.Equal({"868", "24"}, {f.l_structure.Text, f.l_headersize.Text})
                 End Sub)
    End Sub

    <Fact>
    Public Sub ListSavedWithALargerHeaderOpensAndImportsAgain()
        WithForm(Sub(f)
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"), Rec(886, 2, "Zwei"))))
                     Answers.Enqueue("24")
                     Click(f.l_SizeID)
                     f.t_FileName.Text = InFolder("b.dat")
                     f.bt_Save.PerformClick()
                     Dim b = File.ReadAllBytes(InFolder("b.dat"))
                     ' Offset 8 holds the header size 24 and offset 12 the file length 24 + 2 ×
                     ' 886 = 1796; the four extra header bytes from 20 read 0.
                     Assert.Equal({24, 24 + 2 * 886, 0}, {BitConverter.ToInt32(b, 8), BitConverter.ToInt32(b, 12), BitConverter.ToInt32(b, 20)})
                     Assert.Equal(24 + 2 * 886, b.Length)
                     Open(f, InFolder("b.dat"))
                     Assert.Equal({"Eins", "Zwei"}, Captions(f))
                     Answers.Enqueue(InFolder("b.dat"))
                     f.bt_Import.PerformClick()
                     ' Importing the same file appends its two records again, so import reads the
                     ' larger header too.
                     Assert.Equal({"Eins", "Zwei", "Eins", "Zwei"}, Captions(f))
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

    ''' <summary>Whether the column names of a list's header row are on the screen (dark text pixels).</summary>
    Private Shared Function HeaderShows(list As ListView) As Boolean
        ' Lets pending paints finish before the screen is sampled.
        Application.DoEvents()
        ' A 300 × 16 strip at the top of the list, from x = 100, in screen coordinates; the pixels
        ' come from the screen, so the form must be shown and uncovered.
        Dim r = list.RectangleToScreen(New Rectangle(100, 0, 300, 16))
        Using bmp As New Bitmap(r.Width, r.Height), g = Graphics.FromImage(bmp)
            g.CopyFromScreen(r.Location, Point.Empty, r.Size)
            ' Any stops at the first dark pixel, so at most 4800 pixels are read.
            Return Enumerable.Range(0, r.Width * r.Height).Any(Function(i) bmp.GetPixel(i Mod r.Width, i \ r.Width).GetBrightness() < 0.3)
        End Using
    End Function

    <Fact>
    Public Sub ColumnHeadersShowAfterOpenAddAndTheDoubleCheck()
        WithForm(Sub(f)
                     ' Both records have SID 1, which makes the duplicate list non-empty once the
                     ' box is checked.
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"), Rec(886, 1, "Eins B"))))
                     Assert.True(HeaderShows(f.listview_channel))
                     f.bt_Add.PerformClick()
                     Assert.True(HeaderShows(f.listview_channel))
                     f.dblChannelCheckbox.Checked = True
                     Assert.True(HeaderShows(f.ListView_doublechannelerrors))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DoubleChannelsAreListedSelectedAndDeleted()
        WithForm(Sub(f)
                     ' "Zwei" and "Zwei B" differ only in caption and PMT, so they form the one
                     ' duplicate pair.
                     Open(f, Write("a.dat", Dat(Rec(886, 1, "Eins"), Rec(886, 2, "Zwei"), Rec(886, 2, "Zwei B", pmt:=500))))
                     f.dblChannelCheckbox.Checked = True
                     Assert.StartsWith("You have channels which have the same:", Messages.Single())
                     Assert.Equal(1, f.ListView_doublechannelerrors.Items.Count)
                     Assert.Equal("Hide - Error List (1)", f.bt_ListView_doublechannelerrors.Text)
                     f.ListView_doublechannelerrors.Items(0).Selected = True
                     ' Selecting the error row selects the matching row of the main list.
                     Assert.Equal("000002", f.listview_channel.SelectedItems.Cast(Of ListViewItem).Single().Text)
                     f.overwremptyvaluesCheckbox.Checked = True
                     f.bt_Delete_doublechannelerrors.PerformClick()
                     Assert.Equal({"Eins", "Zwei"}, Captions(f))
                     ' With overwrite-empty-values on, the kept "Zwei" takes PMT 500 from the
                     ' deleted copy in place of its own 0.
                     Assert.Equal("00500", Col(f, 1, 23))
                 End Sub)
    End Sub

    <Fact>
    Public Sub AutoNumberMakesTheListOrderTheChannelOrder()
        WithForm(Sub(f)
                     ' A new list holds the template channel in slot 0; the import appends to it.
                     Answers.Enqueue(DialogResult.Yes)
                     f.bt_channellist_new.PerformClick()
                     Answers.Enqueue(Write("a.dat", Dat(Rec(886, 1, "Zwei"), Rec(886, 2, "Drei"), Rec(886, 3, "Eins"))))
                     f.bt_Import.PerformClick()
                     ' Sorting on the caption column gives Drei, Eins, Zwei, and auto-number then
                     ' numbers the channels in that order.
                     Raise(f.listview_channel, "OnColumnClick", New ColumnClickEventArgs(4))
                     f.bt_auto_no.PerformClick()
                     Dim template = Channels(f)(0)
                     ' Slot 0 is still the template after renumbering, with the 886-byte size and
                     ' its own stream array.
                     Assert.Equal({886, 41}, {template.m_StructSize, template.m_LngStreams.Length})
                     f.t_FileName.Text = InFolder("b.dat")
                     f.bt_Save.PerformClick()
                     Open(f, InFolder("b.dat"))
                     ' The order survives save and reopen, so the numbers from auto-number decide
                     ' the saved order.
                     Assert.Equal({"Drei", "Eins", "Zwei"}, Captions(f))
                 End Sub)
    End Sub

End Class
