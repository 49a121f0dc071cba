''' <summary>
''' Checks the form as the harness creates it: it settles in Channel Manager mode with version 114
''' and header details shown, and opening a missing file yields exactly two message boxes, in order.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub LoadRunsToTheEndInChannelManagerMode()
        WithForm(Sub(f)
                     Assert.Equal("Channel Manager", f.l_modestatus.Text)
                     Assert.Equal("114", f.l_Version.Text)
                     Assert.Equal("20", f.l_headersize.Text)
                     Assert.Equal("886", f.l_structure.Text)
                     Assert.Equal(38, f.listview_channel.Columns.Count)
                     Assert.False(f.TreeView_ChannelTree.Visible)
                 End Sub)
    End Sub

    <Fact>
    Public Sub OpeningAMissingFileEndsInTheProgramsOwnMessage()
        WithForm(Sub(f)
                     f.t_FileName.Text = InFolder("missing.dat")
                     f.bt_Open.PerformClick()
                     ' Messages keeps each message box text in the order the harness answered it,
                     ' with OK, since no answers are queued.
                     Assert.Equal({"File not found or no full acces to this file!", "Error while loading!"}, Messages.ToArray())
                 End Sub)
    End Sub

End Class
