''' <summary>
''' The template jobs: renaming and adding fields in the template editor, deleting a
''' field above the default one, Update Global, and the fields' default values in a new note.
''' </summary>
Public Class TemplateJobsTests

    ''' <summary>
    ''' Runs Job while a timer answers the dialogs it opens, in turn: each answer is typed into the
    ''' dialog's text box, where it has one, and the dialog is closed with its accept button (OK).
    ''' Returns the texts of the message boxes among them.
    ''' </summary>
    Private Function Answering(ByVal Job As Action, ByVal ParamArray Answers() As String) As List(Of String)
        Dim Messages As New List(Of String)
        ' Forms open before the job are recorded, so only dialogs the job itself opens are
        ' answered.
        Dim Before As Form() = Application.OpenForms.Cast(Of Form)().ToArray()
        Dim Answered As New List(Of Form)
        ' A Windows Forms timer ticks on the UI thread, and a modal dialog's message loop keeps it
        ' ticking while Job is blocked inside ShowDialog.
        Dim Ticker As New Timer With {.Interval = 200}
        AddHandler Ticker.Tick, Sub()
                                    ' Each tick handles at most one new visible dialog; a dialog
                                    ' that opens after another closes is picked up by a later
                                    ' tick.
                                    Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault( _
                                        Function(F) F.Visible AndAlso Not Before.Contains(F) AndAlso Not Answered.Contains(F))
                                    If IsNothing(Dialog) Then Exit Sub
                                    ' The dialog is counted before its answer is chosen, so the
                                    ' nth dialog gets Answers(n - 1). Dialogs without a text box
                                    ' still use up a slot: with "notes", "", "Agenda", the message
                                    ' box in between takes the "".
                                    Answered.Add(Dialog)
                                    ' Only forms that have a non-public msgbox_text field add to
                                    ' Messages; any other dialog is answered without being
                                    ' recorded.
                                    Dim Field = Dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                    If Not IsNothing(Field) Then Messages.Add(CStr(Field.GetValue(Dialog)))
                                    Dim Box As TextBox = Controls(Dialog).OfType(Of TextBox)().FirstOrDefault()
                                    ' The answer is looked up only when a text box is found, so a
                                    ' text dialog beyond the last answer throws inside the tick.
                                    If Not IsNothing(Box) Then Box.Text = Answers(Answered.Count - 1)
                                    Dialog.AcceptButton.PerformClick()
                                End Sub
        Ticker.Start()
        Try
            Job()
        Finally
            ' Stopping in Finally keeps a failed job's timer from answering forms opened by later
            ' tests.
            Ticker.Stop()
        End Try
        Return Messages
    End Function

    Private Function Controls(ByVal Parent As Control) As IEnumerable(Of Control)
        ' Flattens the control tree depth-first, parent before children, so a text box nested in
        ' panels is still found.
        Return Parent.Controls.Cast(Of Control)().SelectMany(Function(C) {C}.Concat(Controls(C)))
    End Function

    <Fact>
    Public Sub RenamedNewFieldTakesItsNameAsTitleAndKeepsTheTitleTypedBefore()
        Dim Meeting As Templates.Template = New Templates().Add("Meeting", Templates.TemplateLocations.LocalDB, "")
        Meeting.DefaultField = 0
        Dim Editor As New frmTemplateEditor
        Editor.SetTemplate(Meeting)

        ' The first rename gives the still-untitled field its name as its title, in both the
        ' editor's list and the template.
        Answering(Sub() CallMember(Editor, "btnRename_Click", Editor, EventArgs.Empty), "Date")
        Assert.Equal("Date", Editor.lstProperties.Text(0))
        Assert.Equal("Date", Meeting.Fields.Item(0).Title)

        ' A typed title must survive the next rename, which changes only the name.
        Editor.lstProperties.Text(0) = "Meeting date"
        Answering(Sub() CallMember(Editor, "btnRename_Click", Editor, EventArgs.Empty), "When")
        ' The new name is asserted only after OK, which commits the editor's edits to Meeting.
        CallMember(Editor, "btnOK_Click", Editor, EventArgs.Empty)
        Assert.Equal("When", Meeting.Fields.Item(0).Name)
        Assert.Equal("Meeting date", Meeting.Fields.Item(0).Title)
    End Sub

    <Fact>
    Public Sub NewFieldOfAFieldsNameIsToldAndAskedAgain()
        Dim Meeting As New Templates.Template
        Meeting.Fields.Add("Date")
        Meeting.Fields.Add("Notes")
        Meeting.DefaultField = 1
        Dim Editor As New frmTemplateEditor
        Editor.SetTemplate(Meeting)

        ' "notes" is refused against "Notes", so the name check ignores case; the empty answer
        ' goes to the message box, and "Agenda" to the repeated question.
        Dim Messages = Answering(Sub() CallMember(Editor, "btnNew_Click", Editor, EventArgs.Empty), "notes", "", "Agenda")
        Assert.Equal({"That field already exists. Please choose a different name."}, Messages)
        ' Exactly one field is added, at the end.
        Assert.Equal({"Date", "Notes", "Agenda"}, Enumerable.Range(0, Meeting.Fields.Count).Select(Function(i) Meeting.Fields.Item(i).Name))

        ' Nor is a field renamed to the name of the default field, whose button bears a suffix.
        Editor.lstFields.SelectedIndex = 0
        ' A rename clash gives a different message from New's, and the field keeps its old name.
        Messages = Answering(Sub() CallMember(Editor, "btnRename_Click", Editor, EventArgs.Empty), "Notes")
        Assert.Equal({"A field with that name already exists."}, Messages)
        Assert.Equal("Date", Meeting.Fields.Item(0).Name)
    End Sub

    <Fact>
    Public Sub DeletingAFieldAboveTheDefaultOneKeepsTheDefault()
        Dim Meeting As New Templates.Template
        Meeting.Fields.Add("Date")
        Meeting.Fields.Add("Place")
        Meeting.Fields.Add("Notes")
        Meeting.DefaultField = 2
        ' Date sits above the default field, Notes at index 2.
        Meeting.Fields.MarkAsDeleted("Date")

        ' What frmTemplateManager keeps of a template edited so.
        Meeting.FromString(Meeting.ToStringWithNoDeletedFields, False)
        Assert.Equal(2, Meeting.Fields.Count)
        Assert.Equal("Notes", Meeting.Fields.Item(Meeting.DefaultField).Name)
    End Sub

    <Fact>
    Public Sub UpdateGlobalReplacesTheGlobalTemplateThatTheLocalOneHides()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ErrStr As String = ""
            Dim Meeting As New Templates.Template
            Meeting.TemplateName = "Meeting"
            Meeting.Fields.Add("Date")
            Meeting.DefaultField = 0
            ' The same object is stored twice: globally with one field, then, after Place is
            ' added, locally with two.
            Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.GlobalDB, -1, ErrStr), ErrStr)
            Meeting.Fields.Add("Place")
            Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)

            ' The manager as Templates > Manage templates shows it: the global one hidden.
            Dim Manager As New frmTemplateManager
            Manager.LoadTemplates(Main.fDB, True, True, True)
            ' The local template of the same name is the one listed and selected, and
            ' btnUpdateGlobal acts on that selection.
            Assert.Equal("Meeting", Manager.lstTemplates.Item(Manager.lstTemplates.SelectedIndex).Text)
            CallMember(Manager, "btnUpdateGlobal_Click", Manager, EventArgs.Empty)

            Dim GlobalMeeting As Templates.Template = Main.fDB.GetTemplate("Meeting", Templates.TemplateLocations.GlobalDB, ErrStr)
            Assert.Equal(2, GlobalMeeting.Fields.Count)
            Assert.Equal("Place", GlobalMeeting.Fields.Item(1).Name)
        Finally
            ' The shared default main form is left with no file open for the next test.
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub NewTemplateIsAddedByOKAndNotByTheCloseBox()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ErrStr As String = ""
            Dim Manager As New frmTemplateManager
            Manager.LoadTemplates(Main.fDB, True, True, True)
            ' Templates > Manage templates > New, a name typed, and the dialog left as Leave does.
            Dim NewTemplate = Sub(Leave As Action(Of frmNewTemplate))
                                  ' btnNew_Click blocks while the dialog is open, so a timer fills
                                  ' it in from inside the modal loop; the timer stops itself on
                                  ' the first tick that finds the dialog.
                                  Dim Ticker As New Timer With {.Interval = 100}
                                  AddHandler Ticker.Tick, Sub()
                                                              Dim Dialog = Application.OpenForms.OfType(Of frmNewTemplate)().FirstOrDefault(Function(F) F.Visible)
                                                              If IsNothing(Dialog) Then Exit Sub
                                                              Ticker.Stop()
                                                              Dialog.txtTemplateName.Text = "Agenda"
                                                              Leave(Dialog)
                                                          End Sub
                                  Ticker.Start()
                                  CallMember(Manager, "btnNew_Click", Manager, EventArgs.Empty)
                                  ' The timer is disposed once the click returns, that is, after
                                  ' the dialog has closed.
                                  Ticker.Dispose()
                              End Sub
            NewTemplate(Sub(Dialog) Dialog.Close())
            Assert.Null(Main.fDB.GetTemplate("Agenda", Templates.TemplateLocations.GlobalDB, ErrStr))
            NewTemplate(Sub(Dialog) CallMember(Dialog, "btnOK_Click", Dialog, EventArgs.Empty))
            Assert.NotNull(Main.fDB.GetTemplate("Agenda", Templates.TemplateLocations.GlobalDB, ErrStr))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub NewNotesTakeTheFieldsDefaultValues()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ErrStr As String = ""
            Dim TemplateName As String = ""
            Dim Limit As Boolean
            Dim Meeting As New Templates.Template
            Meeting.TemplateName = "Meeting"
            Meeting.Fields.Add("Date")
            ' Fields.Add returns the new field, so its default value can be set in the same line;
            ' only Place has one.
            Meeting.Fields.Add("Place").DefaultValue = RTF_Subs.MakeRTF("Room 4")
            Meeting.DefaultField = 0
            Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)

            ' An empty article given the template, as Templates > Attach template does.
            Dim Empty As Integer = Main.fDB.AddArticle(-1, "Minutes", 0, "", "", "", "", "", -1, Limit, ErrStr)
            Assert.True(Main.AttachTemplate(Empty, "Meeting", -1, ErrStr), ErrStr)
            ' Loading the contents into the editor is where the template's default values are
            ' expected to be filled in.
            Main.txtContents.SetContents(Main.fDB.GetContents(Empty, TemplateName), Empty, "Meeting")
            ' GetText is what saving the note stores.
            Assert.Contains("Room 4", Main.txtContents.GetText())

            ' A new article under one with the template for children.
            Main.fDB.PutTemplateForChildren(Work, "Meeting", -1, ErrStr)
            Main.lstCabinet.SelectItem(Work)
            ' The argument types, the list box and a String, select the overload; it returns the
            ' new article's ID.
            Dim Child As Integer = CInt(CallMember(Main, "AddNewArticle", Main.lstDrawer, "Weekly"))
            ' The new article is expected to be the one shown in the editor, so GetText reads its
            ' contents.
            Assert.Equal(Child, Main.txtContents.ArticleID)
            Assert.Contains("Room 4", Main.txtContents.GetText())
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
