''' <summary>
''' The formatting commands on an article's contents, through the menu, shortcut and
''' toolbar handlers that call them: the text stays as it was, the styles land on the chosen
''' characters and come back from the RTF that is saved, and nothing throws.
''' </summary>
Public Class FormattingTests

    Private Const Recipe As String = "{\rtf1\ansi{\fonttbl{\f0\fnil Arial;}}\f0\fs20 \b Bread\b0  needs flour.\par " & _
        "Chill 2 hours.\par Add a dash of vinegar.\par\par }"
    Private Const Text As String = "Bread needs flour." & vbLf & "Chill 2 hours." & vbLf & "Add a dash of vinegar." & vbLf

    ''' <summary>
    ''' Shows the recipe, ending in an empty line.
    ''' </summary>
    Private Function ShowRecipe() As frmMain
        Dim FileName As String = Path.Combine(TempFolder(), "recipes.flr")
        Dim DB As New FilerDatabase
        Dim ErrStr As String = ""
        Dim Limit As Boolean
        Assert.True(DB.OpenDatabase(FileName, True, ErrStr), ErrStr)
        Dim ID As Integer = DB.AddArticle(-1, "Bread", 0, Recipe, "", "", "", "", -1, Limit, ErrStr)
        DB.CloseDatabase()
        Dim Main As frmMain = OpenInMainForm(FileName)
        Main.ShowItemGivenID(ID, True)
        Return Main
    End Function

    Private Sub Choose(ByVal Main As frmMain, ByVal Part As String, Optional ByVal Length As Integer = -1)
        Main.txtContents.Editor().SelectionStart = Text.IndexOf(Part)
        Main.txtContents.Editor().SelectionLength = If(Length < 0, Part.Length, Length)
    End Sub

    Private Function StyleOf(ByVal Main As frmMain, ByVal Part As String) As Drawing.FontStyle
        Choose(Main, Part)
        Return Main.txtContents.Editor().SelectionFont.Style
    End Function

    ''' <summary>
    ''' Loads the contents as saved, as moving to another article and back does. The caret goes
    ''' first to the start, where Mono's SelectAll in GetText needs it. The text
    ''' comes back as it was, with no empty line added by the final \par of Mono's RTF.
    ''' </summary>
    Private Sub Reload(ByVal Main As frmMain)
        Main.txtContents.Editor().Select(0, 0)
        Main.txtContents.SetContents(Main.txtContents.GetText(), Main.txtContents.ArticleID, "")
        Assert.Equal(Text, Main.txtContents.Editor().Text)
    End Sub

    <Fact>
    Public Sub BoldItalicUnderlineAndStrikeoutStyleTheSelectionOrTheCaret()
        Dim Main As frmMain = ShowRecipe()
        Try
            Dim Box As ContentsBox = Main.txtContents.txtContents.txtContents
            Choose(Main, "hours.")
            CallMember(Box, "txtContents_KeyDown", Box.Editor(), New KeyEventArgs(Keys.Control Or Keys.U))
            Choose(Main, "vinegar.")
            CallMember(Main.txtContents, "tbContentsToolbar_ButtonClick", Main.txtContents.tbContentsToolbar.miStrikeOut, EventArgs.Empty)
            Choose(Main, "Chill", 0)
            CallMember(Box, "txtContents_KeyDown", Box.Editor(), New KeyEventArgs(Keys.Control Or Keys.B))
            Assert.Equal(Drawing.FontStyle.Bold, Box.Editor().SelectionFont.Style)
            Assert.Equal(Text, Box.Editor().Text)

            Reload(Main)
            Assert.Equal(Drawing.FontStyle.Underline, StyleOf(Main, "hours."))
            Assert.Equal(Drawing.FontStyle.Strikeout, StyleOf(Main, "vinegar."))
            Assert.Equal(Drawing.FontStyle.Regular, StyleOf(Main, "Chill 2 "))
            Assert.Equal(Drawing.FontStyle.Regular, StyleOf(Main, "Add a dash of "))
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub SelectAllThenItalicKeepsTheOtherStylesInPlace()
        Dim Main As frmMain = ShowRecipe()
        Try
            Main.txtContents.SelectAll()
            CallMember(Main, "miItalic_Click", Main, EventArgs.Empty)
            Reload(Main)
            Assert.Equal(Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic, StyleOf(Main, "Bread"))
            For Each Part As String In {" needs flour.", "Chill 2 hours.", "Add a dash of vinegar."}
                Assert.Equal(Drawing.FontStyle.Italic, StyleOf(Main, Part))
            Next
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub SizeAndFontFromTheToolbarListsThenAClickBelowTheText()
        Dim Main As frmMain = ShowRecipe()
        Try
            Dim Editor As RichTextBox = Main.txtContents.Editor()
            Dim Font As String = Main.txtContents.tbContentsToolbar.FontList.First(Function(Name) Name <> Editor.Font.Name)
            Choose(Main, "Chill 2 hours.")
            Main.txtContents.tbContentsToolbar.miFontSize.Text = "14"
            ' The click puts the caret on the empty last line.
            Dim Click As New MouseEventArgs(MouseButtons.Left, 1, 200, Editor.Height - 10, 0)
            CallMember(Editor, "OnMouseDown", Click)
            CallMember(Editor, "OnMouseUp", Click)
            Assert.True(Main.txtContents.Changed)
            ' Then a font for two lines of two sizes and styles.
            Choose(Main, "Bread needs flour." & vbLf & "Chill 2 hours.")
            Main.txtContents.tbContentsToolbar.miFont.Text = Font

            Reload(Main)
            Choose(Main, "Chill 2 hours.")
            Assert.Equal(14.0F, Editor.SelectionFont.Size)
            Assert.Equal(Font, Editor.SelectionFont.Name)
            Choose(Main, " needs flour.")
            Assert.Equal(10.0F, Editor.SelectionFont.Size)
            Assert.Equal(Font, Editor.SelectionFont.Name)
            Assert.Equal(Drawing.FontStyle.Bold, StyleOf(Main, "Bread"))
            Assert.Equal(Font, Editor.SelectionFont.Name)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub AlignmentAndBulletsOnTextOfTwoFontsKeepTheText()
        Dim Main As frmMain = ShowRecipe()
        Try
            ' The bold "Bread" and the plain rest: the selection has no one font.
            Choose(Main, "Bread needs flour.")
            Assert.Null(Main.txtContents.Editor().SelectionFont)
            With Main.txtContents.tbContentsToolbar
                For Each Button As ToolStripButton In {.miBullet, .miLeftJustify, .miCenter, .miRightJustify}
                    CallMember(Main.txtContents, "tbContentsToolbar_ButtonClick", Button, EventArgs.Empty)
                Next
            End With
            Assert.Equal(Text, Main.txtContents.Editor().Text)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub SubscriptAtALineEndKeepsTheLines()
        Dim Main As frmMain = ShowRecipe()
        Try
            Choose(Main, "Chill 2 hours." & vbLf)
            CallMember(Main, "miSubscript_Click", Main, EventArgs.Empty)
            Assert.Equal(Text, Main.txtContents.Editor().Text)
            Reload(Main)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

    <Fact>
    Public Sub BoldInATemplateFieldIsSaved()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Try
            Dim ErrStr As String = ""
            Dim Meeting As New Templates.Template
            Meeting.TemplateName = "Meeting"
            Meeting.Fields.Add("Date")
            Meeting.Fields.Add("Notes")
            Meeting.DefaultField = 1
            Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)
            Assert.True(Main.AttachTemplate(Work, "Meeting", -1, ErrStr), ErrStr)
            Main.ShowItemGivenID(Work, True)
            ' The toolbar's Bold on "work" in the Notes field, then another article.
            GlobalVars.goCurStyledTextEditor.Select(0, 4)
            CallMember(Main.txtContents, "tbContentsToolbar_ButtonClick", Main.txtContents.tbContentsToolbar.miBold, EventArgs.Empty)
            Main.ShowItemGivenID(Projects, True)

            Dim Fields As New FieldEncoderAndDecoder
            Fields.SplitIntoFields(Main.fDB.GetContents(Work, ""))
            Assert.Contains("\b", Fields(1).RTF)
        Finally
            CallMember(Main, "CloseFile")
        End Try
    End Sub

End Class
