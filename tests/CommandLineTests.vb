Imports System.Threading

''' <summary>Command-line mode from ProgEdit.ini, closing the window, help.</summary>
Public Class CommandLineTests

    ''' <summary>A channel list (version 114, 886-byte records) of {SID, video PID, audio PID, caption} rows; TID = NID = 1.</summary>
    Private Shared Sub WriteList(file As String, ParamArray rows As Object()())
        ' Each row becomes an 886-byte record, and Dat wraps the records into the list file.
        System.IO.File.WriteAllBytes(file, Dat(Array.ConvertAll(rows, Function(r)
                                                                         Dim b(885) As Byte
                                                                         ' These are parallel arrays: offset 0 gets 886, 2
                                                                         ' the TID 1, 4 the SID, 10 the NID 1, 338 the video
                                                                         ' PID and 359 the audio PID, each as a little-endian
                                                                         ' UInt16.
                                                                         Dim at As Integer() = {0, 2, 4, 10, 338, 359}, v As Object() = {886, 1, r(0), 1, r(1), r(2)}
                                                                         For k As Integer = 0 To 5 : BitConverter.GetBytes(CUShort(v(k))).CopyTo(b, at(k)) : Next
                                                                         ' The caption is UTF-16 from offset 18, and the rest
                                                                         ' of the record stays zero.
                                                                         Text.Encoding.Unicode.GetBytes(CStr(r(3))).CopyTo(b, 18)
                                                                         Return b
                                                                     End Function)))
    End Sub

    ''' <summary>A version 107 tree with one folder "Fav" holding the channels of the given SIDs (TID = NID = 1).</summary>
    Private Shared Sub WriteTree(file As String, ParamArray sids As Integer())
        Using w As New BinaryWriter(System.IO.File.Create(file))
            ' The header has five UInt32 words, 20 bytes in all: the ID, version 107, header size
            ' 2222, the file length for one folder of 33-byte slots, and folder count 1.
            For Each v In {&H42DFBC3A, 107, 2222, 2222 + 136 + 33 * sids.Length, 1} : w.Write(CUInt(v)) : Next
            ' 2202 zero bytes take the header to 2222, so every other header setting reads as
            ' zero.
            w.Write(New Byte(2201) {})
            ' The folder length is 136 plus 33 per channel, for example 235 for three SIDs.
            w.Write(136 + 33 * sids.Length)
            Dim caption(127) As Byte : Text.Encoding.Unicode.GetBytes("Fav").CopyTo(caption, 0) : w.Write(caption)
            w.Write(sids.Length)
            For Each sid In sids
                ' Six UInt16 fields (TID 1, SID, two zeros, NID 1, zero) and 21 zero bytes make
                ' the 33-byte slot. SatPos, LNB and frequency stay zero.
                For Each v In {1, sid, 0, 0, 1, 0} : w.Write(CUShort(v)) : Next
                w.Write(New Byte(20) {})
            Next
        End Using
    End Sub

    Private Shared Function Ini(ParamArray lines As String()) As String
        ' Lines are joined with CRLF, and a final CRLF ends the last line too.
        Return String.Join(vbCrLf, lines) & vbCrLf
    End Function

    <Fact>
    Public Sub IniOpensListAndTreeChecksServiceStatusAndExportsBoth()
        ' A fresh folder per run keeps exports from other runs out of the assertions.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "progedit-cl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        WriteList(Path.Combine(dir, "Channels.dat"), {100, 101, 102, "Alpha"}, {200, 0, 202, "Beta"})
        ' SID 300 is not in the list, so the tree keeps one unmatched channel.
        WriteTree(Path.Combine(dir, "fav.tree"), 200, 100, 300)
        WithForm(Sub(f)
                     ' The ini text passed to WithForm loads the list and the tree before the body
                     ' runs, with no button clicks.
                     Assert.Equal(Path.Combine(dir, "Channels.dat"), f.t_FileName.Text)
                     Assert.Equal(2, f.listview_channel.Items.Count)
                     ' The single top-level node is the tree's root.
                     Assert.Equal(1, f.TreeView_ChannelTree.Nodes.Count)
                     Assert.True(f.dblChannelCheckbox.Checked)
                     Assert.Empty(Messages)
                     ' Typ is the service status worked out at load: 00 TV free (video and audio), 02 radio free.
                     Assert.Equal("Alpha|00|00100|" & vbLf & "Beta|02|00200|" & vbLf,
                                  File.ReadAllText(Path.Combine(dir, "list.txt")).Replace(vbCrLf, vbLf))
                     ' The tree export follows tree order, Beta before Alpha. The unmatched SID
                     ' 300 shows zero SatPos, LNB and frequency because WriteTree leaves them
                     ' zero.
                     Assert.Equal({"Beta|02|00200|Fav|", "Alpha|00|00100|Fav|", "Not found in channel list -> 0000_00_00000000_00300_00001_00001_00000"},
                                  File.ReadAllText(Path.Combine(dir, "tree.txt")).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
                 End Sub,
                 Ini("start_commandlinemodus=1",
                     "start_channellistfile=" & Path.Combine(dir, "Channels.dat"),
                     "start_channellistfiletree=" & Path.Combine(dir, "fav.tree"),
                     "start_checkdoublechannels=1", "start_checkservicestatus=1",
                     "start_commandexport=1", "start_commandexportchannellist=1", "start_commandexportchannellisttree=1",
                     "start_exportfile_channellist=" & Path.Combine(dir, "list.txt"),
                     "start_exportfile_channellisttree=" & Path.Combine(dir, "tree.txt"),
                     "start_exportseparator=|",
                     "start_exportfield=Caption", "start_exportfield=Typ", "start_exportfield=SID", "start_exportfield=Bouqet_Name"))
    End Sub

    <Fact>
    Public Sub ListAndTreeExportsWriteTheStoredFlags()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "progedit-cl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        WriteList(Path.Combine(dir, "Channels.dat"), {100, 101, 102, "Alpha"}, {200, 0, 202, "Beta"})
        ' Alpha: update, crypted and adult set; Beta: AVC and DVB-S2 set.
        Dim b As Byte() = File.ReadAllBytes(Path.Combine(dir, "Channels.dat"))
        For Each at In {20 + 851, 20 + 348, 20 + 859, 906 + 860, 906 + 876} : b(at) = 1 : Next
        File.WriteAllBytes(Path.Combine(dir, "Channels.dat"), b)
        WriteTree(Path.Combine(dir, "fav.tree"), 200, 100)
        WithForm(Sub(f)
                     Assert.Equal("Alpha|1|1|0|0|1|" & vbLf & "Beta|0|0|1|1|0|" & vbLf, File.ReadAllText(Path.Combine(dir, "list.txt")).Replace(vbCrLf, vbLf))
                     ' The tree export is compared without CRLF conversion, unlike the list export
                     ' above.
                     Assert.Equal("Beta|0|0|1|1|0|" & vbLf & "Alpha|1|1|0|0|1|" & vbLf, File.ReadAllText(Path.Combine(dir, "tree.txt")))
                 End Sub,
                 Ini("start_commandlinemodus=1",
                     "start_channellistfile=" & Path.Combine(dir, "Channels.dat"),
                     "start_channellistfiletree=" & Path.Combine(dir, "fav.tree"),
                     "start_commandexport=1", "start_commandexportchannellist=1", "start_commandexportchannellisttree=1",
                     "start_exportfile_channellist=" & Path.Combine(dir, "list.txt"),
                     "start_exportfile_channellisttree=" & Path.Combine(dir, "tree.txt"),
                     "start_exportseparator=|", "start_exportfield=Caption", "start_exportfield=Udat", "start_exportfield=Cryp",
                     "start_exportfield=AVC", "start_exportfield=DVB-S2", "start_exportfield=Adult"))
    End Sub

    <Fact>
    Public Sub ExitAfterTheCommandLineEndsTheProgramWithoutThePrompt()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "progedit-cl-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        WriteList(Path.Combine(dir, "Channels.dat"), {100, 101, 102, "Alpha"})
        WithForm(Sub(f)
                     ' Messages are pumped up to 100 times at 20 ms, about 2 seconds, until the
                     ' form disposes itself.
                     For i As Integer = 1 To 100
                         If f.IsDisposed Then Exit For
                         Application.DoEvents() : Thread.Sleep(20)
                     Next
                     Assert.True(f.IsDisposed)
                     ' No close prompt appears when the program exits after the command line.
                     Assert.Empty(Messages)
                     Assert.Equal("Alpha;", File.ReadAllText(Path.Combine(dir, "list.txt")).Trim())
                 End Sub,
                 Ini("start_commandlinemodus=1", "start_channellistfile=" & Path.Combine(dir, "Channels.dat"),
                     "start_commandexport=1", "start_commandexportchannellist=1",
                     "start_exportfile_channellist=" & Path.Combine(dir, "list.txt"),
                     "start_exitaftercommandline=1", "start_exportseparator=;", "start_exportfield=Caption"))
    End Sub

    <Fact>
    Public Sub ClosingAsksNoKeepsTheWindowYesCloses()
        WithForm(Sub(f)
                     ' No at the close prompt cancels the close, and the window stays open.
                     Answers.Enqueue(DialogResult.No)
                     f.Close()
                     Assert.False(f.IsDisposed)
                     Assert.True(f.Visible)
                     Answers.Enqueue(DialogResult.Yes)
                     f.Close()
                     Assert.True(f.IsDisposed)
                     ' Both Close calls asked the question, so there are two messages, and the
                     ' second is the close question.
                     Assert.Equal(2, Messages.Count)
                     Assert.Contains("Do you really want to close ProgEdit ?", Messages(1))
                 End Sub)
    End Sub

    <Fact>
    Public Sub F1HandsProgEditChmToTheHelpViewer()
        WithForm(Sub(f)
                     ' Started from the build output folder, the program finds ProgEdit.chm beside it.
                     File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProgEdit.chm"), InFolder("ProgEdit.chm"))
                     ' The script records its argument only when it names a non-empty file, so a
                     ' written name shows that the viewer got a file it could find.
                     File.WriteAllText(InFolder("viewer"), "#!/bin/sh" & vbLf & "[ -s ""$1"" ] && echo ""$1"" > """ & InFolder("viewed") & """" & vbLf)
                     Diagnostics.Process.Start("chmod", "+x " & InFolder("viewer")).WaitForExit()
                     ' MONO_HELP_VIEWER points the help call at the script. The Finally clears it
                     ' so that later tests run without it.
                     Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", InFolder("viewer"))
                     Try
                         KeyUp(f, Keys.F1)
                         ' The viewer runs as a separate process, so the test polls up to 100
                         ' times at 50 ms for its output.
                         For i As Integer = 1 To 100
                             If File.Exists(InFolder("viewed")) Then Exit For
                             Thread.Sleep(50)
                         Next
                     Finally
                         Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
                     End Try
                     ' The viewer received the bare file name rather than a full path.
                     Assert.Equal("ProgEdit.chm", File.ReadAllText(InFolder("viewed")).Trim())
                     Assert.Empty(Messages)
                 End Sub)
    End Sub

End Class
