' Lets the user overwrite channel captions and provider labels in the loaded channel list from a
' .txt or .xml file, and change the header sizes of the channel list and the channel tree. The
' name import reads the chosen file line by line and copies a name onto the first channel in
' Channel(1..Header.m_ItemCount) whose NID, TID and SID match. It refuses to run until a channel
' list is loaded. The two header handlers write the new size into Header or HeaderTree and
' empty_HeaderSize or empty_HeaderSize_Tree, and recompute the file length from the stored struct
' sizes and counts. All of these handlers work on state shared with the rest of the form.
Option Strict Off
Option Explicit On 

Imports System
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.IO
Imports System.Text

Partial Public Class form_progedit
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Variablen Deklaration "

#End Region

#End Region

#Region "Proc_overwrite Provider- & Channelname"

    ''' <summary>
    ''' Hides the channel list and property box while it works, and shows them again on every exit
    ''' after that point. Only the extension picks the parser, not the file's content, and any
    ''' exception during parsing ends the import with an error message.
    ''' </summary>
    Private Sub bt_overwritenames_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bt_overwritenames.Click
        Dim buffer As Byte() = New Byte(3) {}

        Dim w As Integer
        Dim result As Object
        Dim file_path As String
        Dim datafile_typ As String
        Dim fs As FileStream

        Dim textline As String
        Dim progIndex As Integer
        Dim progNetID As Integer
        Dim progTID As Integer
        Dim progSID As Integer
        Dim progSatNumber As Integer

        Dim progProviderLabel As String
        Dim progProgName As String


        result = OpenFileDialog4.ShowDialog
        ' DialogResult converts to its member name, so a dialog closed with anything but OK, or
        ' with an empty file name, returns before any UI change.
        If Not (Convert.ToString(result) = "OK") Or (Len(OpenFileDialog4.FileName) = 0) Then
            Exit Sub
        End If


        file_path = OpenFileDialog4.FileName

        stat_busy()
        listview_channel.Hide()
        GroupBox_ChannelProperties.Hide()

        Try
            ' Takes the last four characters of the path in lower case, so ".TXT" is accepted too.
            ' A path shorter than four characters gives Mid a start below 1, which throws and
            ' lands in the Catch below.
            If InStr(LCase(Mid(file_path, Len(file_path) - 3, 4)), ".txt") <> 0 Then
                datafile_typ = "txt"
            ElseIf InStr(LCase(Mid(file_path, Len(file_path) - 3, 4)), ".xml") <> 0 Then
                datafile_typ = "xml"
            Else
                GroupBox_ChannelProperties.Show()
                listview_channel.Show()
                listview_channel.Focus()
                MsgBox("File >" & file_path & "< not supported !")
                stat_bad()
                Exit Sub
            End If

            ' Opened read-only with FileMode.Open, so a missing or locked file raises here and is
            ' reported as a reading error.
            fs = New FileStream(file_path, FileMode.Open, FileAccess.Read)
        Catch ex As Exception
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            MsgBox("File reading error !" & Chr(10) & "Can it be that the file is corrupted ?")
            stat_bad()
            Exit Sub
        End Try


        ' Checked after opening so the stream can be closed. With no channels loaded there is
        ' nothing to match against.
        If Convert.ToInt32(Header.m_ItemCount) < 1 Then
            fs.Close()
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            MsgBox("No channels in list - Load channel list before you can overwrite channelnames !")
            stat_bad()
            Exit Sub
        End If

        Try
        Select Case datafile_typ

            Case "txt"
                ' The text is decoded with Encoding.Default, not by detecting the file's own
                ' encoding.
                Dim sr As StreamReader = New StreamReader(fs, System.Text.Encoding.Default)

                Do While sr.Peek() <> -1

                    textline = sr.ReadLine

                    ' Lines starting with '#' and blank lines are skipped. Every other line must
                    ' contain a double quote, because the split below uses the first quote's
                    ' position, and a line without one makes Mid get a negative length and throws.
                    If Mid(textline, 1, 1) <> "#" And Trim(textline) <> "" Then

                        'beseitige alle Tabs die mit Space nachfolgendem Strichpunkt als Trennzeichen gesetzt wurden
                        textline = Replace(textline, vbTab, ";")

                        '1.Filmtitel vor DoubleQuotes
                        Dim text_before_quote As String = Replace(Mid(textline, 1, InStr(1, textline, """", CompareMethod.Binary) - 1), vbTab, ";")
                        text_before_quote = Replace(text_before_quote, vbTab, ";")
                        ' Spaces become separators only in the numeric part before the first
                        ' quote, so names inside the quotes keep their spaces.
                        text_before_quote = Replace(text_before_quote, " ", ";")

                        'den Text nach den 2 Double-Quotes finden
                        Dim text_from_quote As String = Replace(Mid(textline, InStr(1, textline, """", CompareMethod.Binary)), """", ";")
                        text_from_quote = Replace(text_from_quote, ";"";", ";")
                        ' Collapses the space between the two quoted fields. For example, "Prov"
                        ' "News" becomes ;Prov; ;News; and then ;Prov;News;.
                        text_from_quote = Replace(text_from_quote, "; ;", ";")

                        'den Film vor dem Trenner zusammensetzen
                        textline = ";" & text_before_quote & text_from_quote & ";"

                        'nochmals alle überschüssigen Strichpunke beseitigen
                        textline = Replace(textline, "; ;", ";")
                        ' Traced example: 5 1 1025 28 19 "Prov" "News" ends as
                        ' ;5;1;1025;28;19;Prov;News;. Empty quoted fields collapse away in these
                        ' replacements, so the fields after them shift one place left.
                        textline = Replace(textline, ";;;", ";")
                        textline = Replace(textline, ";;", ";")
                        ' Each field is cut up to the next ';' and the rest of the line is kept
                        ' for the next field. In the example this gives index 5, NID 1, TID 1025,
                        ' SID 28, sat number 19, provider Prov and name News. Non-numeric text in
                        ' a numeric field makes Int throw.
                        progIndex = Int(Mid(textline, 2, InStr(2, textline, ";") - 2))
                        textline = Mid(textline, InStr(2, textline, ";") + 1)

                        progNetID = Int(Mid(textline, 1, InStr(1, textline, ";") - 1))
                        textline = Mid(textline, InStr(textline, ";") + 1)

                        progTID = Int(Mid(textline, 1, InStr(1, textline, ";") - 1))
                        textline = Mid(textline, InStr(textline, ";") + 1)

                        progSID = Int(Mid(textline, 1, InStr(1, textline, ";") - 1))
                        textline = Mid(textline, InStr(textline, ";") + 1)

                        progSatNumber = Int(Mid(textline, 1, InStr(1, textline, ";") - 1))
                        textline = Mid(textline, InStr(textline, ";") + 1)

                        progProviderLabel = Mid(textline, 1, InStr(1, textline, ";") - 1)
                        textline = Mid(textline, InStr(textline, ";") + 1)
                        progProgName = Mid(textline, 1, InStr(1, textline, ";") - 1)

                        ' Only NID, TID and SID decide the match. Exit For means only the first
                        ' matching channel is renamed, even if the list holds duplicates.
                        For w = 1 To Convert.ToInt32(Header.m_ItemCount)


                            If (Convert.ToInt32(Channel(w).m_ID.m_NID) = progNetID) And _
                               (Convert.ToInt32(Channel(w).m_ID.m_TID) = progTID) And _
                               (Convert.ToInt32(Channel(w).m_ID.m_SID) = progSID) Then

                                ' Names are cut or padded with NUL to exactly 64 characters for
                                ' the caption and 32 for the provider label.
                                Channel(w).m_Caption = Mid(progProgName & New String(Chr(0), 64), 1, 64)
                                Channel(w).m_ProviderLabel = Mid(progProviderLabel & New String(Chr(0), 32), 1, 32)
                                Exit For

                            End If

                        Next w

                    End If

                Loop

                sr.Close()

            Case "xml"
                ' The XML is scanned as plain text lines, not parsed as XML. Each element's
                ' attributes must sit on one line and in the order searched below.
                Dim sr As StreamReader = New StreamReader(fs, System.Text.Encoding.Default)

                Dim channel_name As String

                Dim tr_not_horizontal As Boolean

                Dim progFrontendDiseqc As Short
                Dim tr_inversion As Short
                Dim progSatID As Short
                Dim progServiceType As Short
                Dim tr_fec As Short

                Dim progServiceID As Integer
                Dim tr_onid As Integer
                Dim tr_symbolrate As Integer

                Dim set_loading As Boolean
                Dim set_sat4channel As Boolean
                Dim set_trans4channel As Boolean

                Dim tr_id As Integer

                Dim tr_frequency As Integer

                ' Three flags form a nesting state: channels are only taken inside <zapit>, <sat>
                ' and <transponder>. The Boolean locals start as False.
                Do While sr.Peek() <> -1

                    textline = sr.ReadLine
                    textline = Replace(textline, vbTab, " ")

                    ' Closing tags are tested before the channel test and opening tags after it.
                    ' So a <channel on the same line as an opening <transponder is not taken, and
                    ' reading stops at </zapit>.
                    If InStr(1, LCase(textline), "</zapit>") > 0 Then
                        set_loading = False
                        Exit Do
                    End If
                    If InStr(1, LCase(textline), "</sat>") > 0 Then
                        set_sat4channel = False
                    End If
                    If InStr(1, LCase(textline), "</transponder>") > 0 Then
                        set_trans4channel = False
                    End If

                    If set_loading And set_sat4channel And set_trans4channel And InStr(1, LCase(textline), "<channel") > 0 Then
                        'get service id
                        textline = Mid(textline, InStr(1, LCase(textline), " service_id=""") + 13, Len(textline))
                        ' service_id is read as hexadecimal, so service_id="006f" gives 111.
                        progServiceID = System.Convert.ToInt32(Mid(textline, 1, InStr(1, textline, """") - 1), 16)

                        'get channel name
                        textline = Mid(textline, InStr(1, LCase(textline), " name=""") + 7, Len(textline))
                        ' HtmlDecode turns entities such as &amp; back into characters before the
                        ' name is stored.
                        channel_name = System.Net.WebUtility.HtmlDecode(Mid(textline, 1, InStr(1, textline, """") - 1))

                        textline = Mid(textline, InStr(1, LCase(textline), " service_type=""") + 15, Len(textline))
                        progServiceType = CShort(System.Convert.ToInt32(Mid(textline, 1, InStr(1, textline, """") - 1), 16))

                        ' tr_onid and tr_id come from the latest <transponder> line, so a channel
                        ' is matched against the transponder it is nested in.
                        For w = 1 To Convert.ToInt32(Header.m_ItemCount)
                            ' tr_onid holds the transponder's onid and tr_id its id.
                            ' Together with service_id they are compared with NID, TID and SID.
                            ' Only the caption is replaced here, never the provider label.
                            If (System.Convert.ToInt32(Channel(w).m_ID.m_NID) = tr_onid) And _
                               (System.Convert.ToInt32(Channel(w).m_ID.m_TID) = tr_id) And _
                               (System.Convert.ToInt32(Channel(w).m_ID.m_SID) = progServiceID) Then

                                Channel(w).m_Caption = Mid(channel_name & New String(Chr(0), 64), 1, 64)
                                Exit For
                            End If
                        Next w

                        ' After the loop w holds the matched channel's index, or m_ItemCount + 1
                        ' when none matched, so the counters refresh only when that value is a
                        ' multiple of 100.
                        If (w Mod 100 = 0) Then

                            lbl_Items.Text = CType(w, String)
                            Header.m_FileLength = Header.m_FileLength
                            l_fileposition.Text = "/ " & Convert.ToString(Header.m_FileLength)

                            l_fileposition.Refresh()
                            lbl_Items.Refresh()
                        End If

                    End If

                    ' These opening-tag tests run on textline after a channel line has been cut
                    ' down. A tag name found in the remaining text still sets its flag.
                    If InStr(1, LCase(textline), "<zapit") > 0 Then
                        set_loading = True
                    End If

                    If InStr(1, LCase(textline), "<sat") > 0 Then
                        set_sat4channel = True
                        'get provider name
                        textline = Mid(textline, InStr(1, LCase(textline), " name=""") + 7, Len(textline))
                        ' The sat line's name and diseqc values go through Str2Int, unlike the
                        ' hexadecimal transponder ids.
                        progSatID = CShort(Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)))

                        textline = Mid(textline, InStr(1, LCase(textline), " diseqc=""") + 9, Len(textline))
                        progFrontendDiseqc = CShort(Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)))

                    End If

                    If InStr(1, LCase(textline), "<transponder") > 0 Then
                        set_trans4channel = True

                        ' Transponder attributes are expected in this order: id, onid, frequency,
                        ' inversion, symbol_rate, fec_inner, polarization. id and onid are
                        ' hexadecimal, and frequency is decimal.
                        textline = Mid(textline, InStr(1, LCase(textline), " id=""") + 5, Len(textline))
                        tr_id = System.Convert.ToInt32(Mid(textline, 1, InStr(1, textline, """") - 1), 16)

                        textline = Mid(textline, InStr(1, LCase(textline), " onid=""") + 7, Len(textline))
                        tr_onid = System.Convert.ToInt32(Mid(textline, 1, InStr(1, textline, """") - 1), 16)

                        textline = Mid(textline, InStr(1, LCase(textline), " frequency=""") + 12, Len(textline))
                        tr_frequency = System.Convert.ToInt32(Mid(textline, 1, InStr(1, textline, """") - 1))

                        textline = Mid(textline, InStr(1, LCase(textline), " inversion=""") + 12, Len(textline))
                        tr_inversion = CShort(Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)))

                        textline = Mid(textline, InStr(1, LCase(textline), " symbol_rate=""") + 14, Len(textline))
                        tr_symbolrate = CInt(Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)))

                        textline = Mid(textline, InStr(1, LCase(textline), " fec_inner=""") + 12, Len(textline))
                        tr_fec = CShort(Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)))

                        textline = Mid(textline, InStr(1, LCase(textline), " polarization=""") + 15, Len(textline))
                        ' Any polarization value above 0 counts as not horizontal.
                        If Str2Int(Mid(textline, 1, InStr(1, textline, """") - 1)) > 0 Then
                            tr_not_horizontal = True
                        Else
                            tr_not_horizontal = False
                        End If

                    End If

                Loop

                sr.Close()

        End Select
        Catch ex As Exception
            ' The stream is closed here because the reader's Close is skipped when parsing throws.
            fs.Close()
            ' Names replaced before the failing line stay, so the list shows them.
            Display(False)
            GroupBox_ChannelProperties.Show()
            listview_channel.Show()
            listview_channel.Focus()
            MsgBox("File reading error !" & Chr(10) & "Can it be that the file is corrupted ?")
            stat_bad()
            Exit Sub
        End Try


        ' Runs only after a complete import, followed by a redraw of the list.
        Check_channellist4Double(False)
        Display(False)
        GroupBox_ChannelProperties.Show()
        listview_channel.Show()
        listview_channel.Focus()

        ' Cleared after the names in the channel list change.
        channellisttree_OK4loading = False

        stat_done()

    End Sub


#End Region

#Region "Proc_overwrite Header- & Tree-Header"


    ''' <summary>
    ''' Asks for a new channel list header size, then rewrites Header.m_HeaderSize,
    ''' Header.m_FileLength, the labels and empty_HeaderSize. Errors are skipped through On Error
    ''' Resume Next until the branch below switches trapping off.
    ''' </summary>
    Private Sub l_SizeID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_SizeID.Click

        On Error Resume Next

        Dim input As String
        Dim meldung_for_info As String


        ' If converting the label text throws, Resume Next continues into the Then branch.
        ' Err.Number is then nonzero there, and the message falls back to empty_HeaderSize.
        If (Int(Header.m_HeaderSize) = Int(l_headersize.Text)) Then
            If Err.Number = 0 Then
                l_headersize.Text = Header.m_HeaderSize.ToString

                meldung_for_info = "Channel Header Size -> " & l_headersize.Text & " <- is active" & Chr(10)
            Else
                meldung_for_info = "Channel Header Size -> " & Str(empty_HeaderSize) & " <- is active" & Chr(10)
            End If
        Else
            meldung_for_info = "Channel Header Size -> " & Str(empty_HeaderSize) & " <- is active" & Chr(10)
        End If

        input = InputBox(Chr(10) & _
                         "20 for ProgDVB 4.53 - 5.xx" & Chr(10) & _
                         meldung_for_info & _
                         "Please input new header size setting:", _
                         "ProgEdit - HeaderSize Changer for channellist", _
                         l_headersize.Text)

        'gab es eine Eingabe ?
        If (input = "") Then Exit Sub
        ' Option Strict Off lets Str2Int's result go back into the String, and it is then compared
        ' as a number through Int.
        input = Str2Int(input)

        ' Sizes below 20 are refused, and so are sizes above 32767, which empty_HeaderSize (a
        ' Short) cannot hold.
        If Int(input) < 20 Or Int(input) > 32767 Then
            MsgBox("Your input : -> " & input & " <- is not valid." & Chr(10) & "Only digits are allowed and must in minimum 20 and at most 32767 !", 64 + 0, "ProgEdit - HeaderSize Changer for channellist")
            Exit Sub
        End If

        ' Both inner branches store the same values. The first also turns trapping off, so later
        ' failures raise instead of being skipped.
        If Int(Header.m_HeaderSize) > -1 Then

            If Err.Number = 0 Then
                On Error GoTo 0

                Header.m_HeaderSize = System.Convert.ToUInt32(input)

                If Int(Channel(1).m_StructSize) > -1 Then

                    ' File length is header size plus item count times one channel's struct size.
                    ' For example, 20 + 100 × 500 = 50020.
                    Header.m_FileLength = System.Convert.ToUInt32(System.Convert.ToInt32(Header.m_HeaderSize) + Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize)
                    l_fileposition.Text = "/ " & System.Convert.ToString(Header.m_FileLength)
                    l_fileposition.Refresh()
                End If

                l_headersize.Text = input
                ' The value is also kept in empty_HeaderSize, which the prompt shows when the
                ' label text cannot be read.
                empty_HeaderSize = Int(input)
            Else
                Header.m_HeaderSize = System.Convert.ToUInt32(input)

                If Int(Channel(1).m_StructSize) > -1 Then
                    Header.m_FileLength = System.Convert.ToUInt32(Convert.ToInt32(Header.m_HeaderSize) + Convert.ToInt32(Header.m_ItemCount) * Channel(1).m_StructSize)
                    l_fileposition.Text = "/ " & System.Convert.ToString(Header.m_FileLength)
                    l_fileposition.Refresh()
                End If

                l_headersize.Text = input
                empty_HeaderSize = Int(input)
            End If
        Else
            l_headersize.Text = input
            empty_HeaderSize = Int(input)
        End If

    End Sub


    ''' <summary>
    ''' Same flow as l_SizeID_Click but for the channel tree: the new size goes into
    ''' HeaderTree.m_HeaderSize and empty_HeaderSize_Tree, and the tree file length is recomputed.
    ''' </summary>
    Private Sub l_SizeID_Tree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles l_SizeID_Tree.Click

        On Error Resume Next

        Dim input As String
        Dim folder As Integer
        Dim meldung_for_info As String


        ' As in l_SizeID_Click, an exception in this comparison resumes inside the Then branch,
        ' and Err.Number there picks the message.
        If (Convert.ToInt32(HeaderTree.m_HeaderSize) = Int(l_headersize_tree.Text)) Then
            If Err.Number = 0 Then
                l_headersize_tree.Text = HeaderTree.m_HeaderSize.ToString

                meldung_for_info = "Channel Header Tree Size -> " & l_headersize_tree.Text & " <- is active" & Chr(10)
            Else
                meldung_for_info = "Channel Header Tree Size -> " & Str(empty_HeaderSize_Tree) & " <- is active" & Chr(10)
            End If
        Else
            ' When the label and stored size differ, the prompt shows the stored HeaderTree size
            ' rather than empty_HeaderSize_Tree.
            meldung_for_info = "Channel Header Tree Size -> " & HeaderTree.m_HeaderSize.ToString & " <- is active" & Chr(10)
        End If

        input = InputBox(Chr(10) & _
                         "2188 for ProgDVB 4.53 - 4.6x" & Chr(10) & _
                         "2190 for ProgDVB 4.65 - 4.69" & Chr(10) & _
                         "2206 for ProgDVB 4.70 - 4.82" & Chr(10) & _
                         "2222 for ProgDVB 4.83 - 5.xx" & Chr(10) & _
                         meldung_for_info & _
                         "Please input new header tree size setting:", _
                         "ProgEdit - HeaderSize Changer for channellist", _
                         l_headersize_tree.Text)

        'gab es eine Eingabe ?
        If (input = "") Then Exit Sub
        input = Str2Int(input)

        ' The header size passes through Int16 below and in empty_HeaderSize_Tree.
        If Int(input) < 20 Or Int(input) > 32767 Then
            MsgBox("Your input : -> " & input & " <- is not valid." & Chr(10) & "Only digits are allowed and must in minimum 20 and at most 32767 !", 64 + 0, "ProgEdit - HeaderSize Changer for channellist")
            Exit Sub
        End If

        If Int(HeaderTree.m_HeaderSize) > -1 Then

            If Err.Number = 0 Then
                On Error GoTo 0

                HeaderTree.m_HeaderSize = System.Convert.ToUInt32(input)

                ' Tree length is the header, plus one folder record per folder, plus one channel
                ' record per channel in each folder. For example, header 30, 2 folders of 10 bytes
                ' and folders with 3 and 4 channels at 5 bytes each give 50, then 65, then 85.
                HeaderTree.m_FileLength = System.Convert.ToUInt32(Convert.ToInt16(HeaderTree.m_HeaderSize) + ChannelTree(1).m_StructSizePerFolder * Convert.ToInt32(HeaderTree.m_ItemCount))
                ' The label is rewritten on each pass and ends showing the full total. With no
                ' folders, the loop body never runs.
                For folder = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                    HeaderTree.m_FileLength = System.Convert.ToUInt32(Convert.ToInt32(HeaderTree.m_FileLength) + ChannelTree(1).m_StructSizePerChannel * ChannelTree(folder).m_ChannelsCount)
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next folder

                l_headersize_tree.Text = input
                ' Keeps the new value for the prompt's fallback message the next time the label
                ' text cannot be read.
                empty_HeaderSize_Tree = Int(input)
            Else
                HeaderTree.m_HeaderSize = System.Convert.ToUInt32(input)

                HeaderTree.m_FileLength = System.Convert.ToUInt32(Convert.ToInt16(HeaderTree.m_HeaderSize) + ChannelTree(1).m_StructSizePerFolder * Convert.ToInt32(HeaderTree.m_ItemCount))
                For folder = 1 To Convert.ToInt32(HeaderTree.m_ItemCount)
                    HeaderTree.m_FileLength = System.Convert.ToUInt32(Convert.ToInt32(HeaderTree.m_FileLength) + ChannelTree(1).m_StructSizePerChannel * ChannelTree(folder).m_ChannelsCount)
                    l_fileposition_Tree.Text = "/ " & HeaderTree.m_FileLength.ToString
                Next folder

                l_headersize_tree.Text = input
                empty_HeaderSize_Tree = Int(input)
            End If
        Else
            l_headersize_tree.Text = input
            empty_HeaderSize_Tree = Int(input)
        End If

    End Sub


#End Region

End Class
