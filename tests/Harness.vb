Imports System.Linq
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helper: runs a test on a UI thread with the form created as Main creates it, and answers
''' every modal dialog the form opens (message boxes, input boxes, file dialogs), so no test waits
''' on a person. Answers are taken in order from Answers: a DialogResult for a message box, a String
''' for an input box or a file dialog (typed into it, then confirmed), or a DialogResult that closes
''' it (e.g. Cancel); with none queued, a dialog gets OK or its default. Each message box text is
''' kept in Messages.
''' </summary>
Friend Module Harness

    Public Messages As New List(Of String)
    Public Answers As New Queue(Of Object)
    Public Folder As String

    ''' <summary>Runs body with a new, loaded form whose working directory is a fresh folder.</summary>
    Public Sub WithForm(body As Action(Of form_progedit), Optional ini As String = Nothing)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Folder = Path.Combine(Path.GetTempPath(), "progedit-" & Guid.NewGuid().ToString("N"))
                                     Directory.CreateDirectory(Folder)
                                     Environment.CurrentDirectory = Folder
                                     If ini IsNot Nothing Then File.WriteAllText("ProgEdit.ini", ini)
                                     Messages.Clear() : Answers.Clear()
                                     Dim answerer As New System.Windows.Forms.Timer With {.Interval = 50}
                                     AddHandler answerer.Tick, AddressOf Answer
                                     answerer.Start()
                                     Dim form As New form_progedit
                                     ' Mono's file dialogs hang on OK when the folder they remember (~/.mono/mwf_config)
                                     ' is gone, so they start in the test's folder.
                                     For Each d In New FileDialog() {form.OpenFileDialog1, form.OpenFileDialog2, form.OpenFileDialog3, form.OpenFileDialog4, form.ImportFileDialog, form.SaveFileDialog1, form.SaveFileDialog3}
                                         d.InitialDirectory = Folder
                                     Next
                                     Try
                                         form.Show()
                                         Application.DoEvents()
                                         body(form)
                                     Finally
                                         answerer.Dispose()
                                         form.Dispose()
                                     End Try
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Path of a file in the test's folder.</summary>
    Public Function InFolder(name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    ''' <summary>Raises a protected On... event method of a control, as the user's key press or click does.</summary>
    Public Sub Raise(c As Control, name As String, e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Public Sub KeyUp(c As Control, k As Keys)
        Raise(c, "OnKeyUp", New KeyEventArgs(k))
    End Sub

    ''' <summary>Clicks a check box or label as the user does (they have no PerformClick).</summary>
    Public Sub Click(c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>A .dat file: the 20-byte header (version 114) and the records.</summary>
    Public Function Dat(ParamArray recs As Byte()()) As Byte()
        Dim ms As New MemoryStream, w As New BinaryWriter(ms)
        w.Write(&H22DFBC3B) : w.Write(114) : w.Write(20) : w.Write(20 + recs.Sum(Function(r) r.Length)) : w.Write(recs.Length)
        For Each r In recs : w.Write(r) : Next
        Return ms.ToArray()
    End Function

    Private Sub Answer(sender As Object, e As EventArgs)
        For Each open As Form In Application.OpenForms
            If Not open.Modal Then Continue For
            Dim reply As Object = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim text As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(CStr(text.GetValue(open)))
                open.DialogResult = If(reply Is Nothing, DialogResult.OK, CType(reply, DialogResult))
            ElseIf TypeOf reply Is DialogResult Then
                open.DialogResult = CType(reply, DialogResult)
            Else
                Dim box As Control = FindInput(open)
                If reply IsNot Nothing AndAlso box IsNot Nothing Then box.Text = CStr(reply)
                If open.AcceptButton IsNot Nothing Then open.AcceptButton.PerformClick() Else open.DialogResult = DialogResult.OK
            End If
            Return
        Next
    End Sub

    Private Function FindInput(parent As Control) As Control
        For Each c As Control In parent.Controls
            ' A drop-down list (the file type box of Mono's file dialogs) takes no typed text.
            If TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle <> ComboBoxStyle.DropDownList) Then Return c
            Dim inner As Control = FindInput(c)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

End Module
