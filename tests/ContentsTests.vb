''' <summary>
''' The contents' editing jobs that need no mouse: a font colour, the big editor's
''' text and a selection made plain kept in the file once another article is shown.
''' </summary>
Public Class ContentsTests

    ''' <summary>
    ''' Answers the next dialog that opens: Answer runs on it, then it is closed.
    ''' </summary>
    Private Shared Sub AnswerNextDialog(ByVal Answer As Action(Of Form))
        Dim Ticker As New Timer With {.Interval = 100}
        AddHandler Ticker.Tick, Sub()
                                    Dim Dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(F) F.Modal)
                                    If Dialog Is Nothing Then Exit Sub
                                    Ticker.Stop()
                                    Answer(Dialog)
                                    Dialog.Close()
                                End Sub
        Ticker.Start()
    End Sub

    <Fact>
    Public Sub FontColorIsSavedWithTheArticle()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.ShowItemGivenID(Work, True)
            Main.txtContents.Editor.Select(0, 4)
            ' Format > Font Color, red chosen in the colour dialog.
            AnswerNextDialog(Sub(Dialog) Main.dlgColor.Color = Drawing.Color.Red)
            CallMember(Main, "miFontColor_Click", Main, EventArgs.Empty)

            Main.ShowItemGivenID(Projects, True)
            Assert.Contains("\red255\green0\blue0", Main.fDB.GetContents(Work, ""))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub BigEditorTextIsSavedWithTheArticle()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.ShowItemGivenID(Work, True)
            ' Shift+F2 in the contents; a line typed at the end of the big editor's text, then it
            ' is closed.
            AnswerNextDialog(Sub(Dialog)
                                 Dim Editor As RichTextBox = DirectCast(Dialog, frmBigEditor).txtContents.Editor
                                 Editor.Select(Editor.TextLength, 0)
                                 Editor.SelectedText = "big editor line"
                             End Sub)
            CallMember(Main.txtContents, "txtContents_KeyDown", Main.txtContents.Editor, New KeyEventArgs(Keys.F2 Or Keys.Shift))

            Main.ShowItemGivenID(Projects, True)
            Dim Saved As String = RTF_Subs.RTFToPlainText(Main.fDB.GetContents(Work, ""))
            Assert.Contains("work notes", Saved)
            Assert.Contains("big editor line", Saved)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub SelectionToPlainTextKeepsTheTextWithoutItsStyle()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Main.fDB.PutContents(Work, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs20 Oven 220\par Chill \i 2 hours\i0 .\par}", "", -1, "")
            Main.ShowItemGivenID(Work, True)
            ' Format > Selection To Plain Text on the last word of the italic "2 hours".
            Main.txtContents.Editor.Select(17, 5)
            CallMember(Main, "miSelectionToPlainText_Click", Main, EventArgs.Empty)

            Main.ShowItemGivenID(Projects, True)
            Dim Saved As New RichTextBox
            Saved.Rtf = Main.fDB.GetContents(Work, "")
            Assert.Equal("Oven 220" & vbLf & "Chill 2 hours.", Saved.Text.TrimEnd(ControlChars.Lf))
            Saved.Select(17, 5)
            Assert.False(Saved.SelectionFont.Italic)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub ArticleWhoseTemplateIsGoneIsDetachedAndTheNextArticleLoads()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ErrStr As String = ""
            Dim Meeting As New Templates.Template
            Meeting.TemplateName = "Meeting"
            Meeting.Fields.Add("Notes")
            Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)
            Assert.True(Main.AttachTemplate(Work, "Meeting", -1, ErrStr), ErrStr)
            ' The file still names the template on the article, but no longer holds it.
            Main.fDB.ExecuteNonQuery("DELETE FROM Templates", ErrStr)

            ' The code's message that the template will be detached is answered.
            AnswerNextDialog(Sub(Dialog) Exit Sub)
            Main.ShowItemGivenID(Work, True)
            Assert.Equal("", Main.fDB.GetAttachedTemplate(Work))
            Main.ShowItemGivenID(Projects, True)
            Assert.Equal("projects notes", Main.txtContents.Editor.Text.TrimEnd(ControlChars.Lf))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
