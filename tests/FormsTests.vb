''' <summary>
''' The forms beneath their dialogs: the colour theme designer's save, the report
''' wizard's RTF file, and a template edit carried into an attached article.
''' </summary>
Public Class FormsTests

    <Fact>
    Public Sub ThemeSavedUnderANameIsReadBack()
        ' The theme file goes to the per-user configuration folder; keep it in the test's own.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", TempFolder())
        ' The variable is set before Load so the themes are read from, and later saved to, the
        ' test's own temporary folder rather than the user's.
        gColorThemes.Load()
        gThemeColors.FaceNormal.Hue = 17
        gThemeColors.DialogBackColor.Lum = 200

        ' What Save As does once the name dialog is answered.
        Dim Namer As New frmChooseThemeName
        Namer.txtThemeName.Text = "Mine"
        ' CallMember finds the handler from its arguments' runtime types; Saved and SavedThemeName
        ' are read only after this click has run.
        CallMember(Namer, "btnOK_Click", Namer, EventArgs.Empty)
        Assert.True(Namer.Saved)
        Dim Designer As New frmThemeDesigner
        ' The name is passed on from the name dialog, so the theme is stored under "Mine".
        Designer.SaveTheme(Namer.SavedThemeName)

        ' A fresh ColorThemes reads the file again, so the asserts check what was written to disk,
        ' not the objects still in memory.
        Dim ReadBack As New ColorThemes
        ReadBack.Load()
        Dim Index As Integer = ReadBack.ThemeIndex("Mine")
        Assert.True(Index > 5)
        Assert.Equal(17, ReadBack.Themes(Index).ButtonFaceNormal.Hue)
        Assert.Equal(200, ReadBack.Themes(Index).DialogBackColor.Lum)
        ' Saving is expected to also make the new theme the one selected in the preferences.
        Assert.Equal(Index, Preferences.iColorTheme)
    End Sub

    <Fact>
    Public Sub GeneratedReportHoldsTheArticlesTitlesAndContents()
        Dim Work, Projects As Integer
        ' NewSampleFile returns the IDs of the Work and Projects articles through its ByRef
        ' arguments.
        Dim FileName As String = NewSampleFile(Work, Projects)
        OpenInMainForm(FileName)
        ' goReportOpts is shared by every test, so each report test sets the scope and contents
        ' flag it needs rather than relying on an earlier one.
        goReportOpts.ReportScope = ReportOptions.ReportScopes.All
        goReportOpts.IncludeContents = True

        ' Finish in the wizard, where no word processor is found, as under Mono.
        Dim Wizard As New frmReportWizard
        Wizard.EnumAvailableWordProcessors()
        ' With no arguments, CallMember looks up the parameterless GenerateRTF.
        CallMember(Wizard, "GenerateRTF")

        ' The report is written beside the data file, with the extension swapped: sample.flr gives
        ' sample.rtf.
        Dim Report As String = File.ReadAllText(Path.ChangeExtension(FileName, ".rtf"))
        For Each Text As String In {"Work", "work notes", "Projects", "projects notes", "Plans", "plans notes", "Home", "home notes"}
            Assert.Contains(Text, Report)
        Next
    End Sub

    <Fact>
    Public Sub ReportOfAnArticleWhoseTemplateIsGoneHoldsItsContents()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        Dim Main As frmMain = OpenInMainForm(FileName)
        Dim ErrStr As String = ""
        Dim Meeting As New Templates.Template
        Meeting.TemplateName = "Meeting"
        Meeting.Fields.Add("Notes")
        Meeting.DefaultField = 0
        Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)
        Assert.True(Main.AttachTemplate(Projects, "Meeting", -1, ErrStr), ErrStr)
        ' The file still names the template on the article, but no longer holds it.
        Main.fDB.ExecuteNonQuery("DELETE FROM Templates", ErrStr)
        goReportOpts.ReportScope = ReportOptions.ReportScopes.All
        goReportOpts.IncludeContents = True

        Dim Wizard As New frmReportWizard
        Wizard.EnumAvailableWordProcessors()
        CallMember(Wizard, "GenerateRTF")
        Assert.Contains("projects notes", File.ReadAllText(Path.ChangeExtension(FileName, ".rtf")))
    End Sub

    <Fact>
    Public Sub LandscapeReportsContentsSpanTheLandscapePage()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        OpenInMainForm(FileName)
        goReportOpts.ReportScope = ReportOptions.ReportScopes.All
        goReportOpts.IncludeContents = True
        goReportOpts.PageLayout.Landscape = True
        Try
            Dim Wizard As New frmReportWizard
            Wizard.EnumAvailableWordProcessors()
            CallMember(Wizard, "GenerateRTF")

            ' The contents' cells run between the margins across the page's long side.
            With goReportOpts.PageLayout
                ' In landscape the page's height is the width across, and RTF measures in twips
                ' (1440 per inch); for example, a height of 11 with margins of 1 and 1 and an
                ' indent of 0.5 gives (11 - 2.5) * 1440 = 12240.
                Dim Width As Integer = CInt((.PageHeight - (.LeftMargin + .RightMargin + goReportOpts.ContentsOptions.Indent)) * 1440)
                Assert.Contains("\trwWidth" & Width & "\", File.ReadAllText(Path.ChangeExtension(FileName, ".rtf")))
            End With
        Finally
            ' Landscape is put back even if an assertion fails, because the report options outlive
            ' this test.
            goReportOpts.PageLayout.Landscape = False
        End Try
    End Sub

    <Fact>
    Public Sub ReportWithEnforcedFontHoldsTheContentsAndTheirStyles()
        Dim Work, Projects As Integer
        Dim FileName As String = NewSampleFile(Work, Projects)
        Dim Main As frmMain = OpenInMainForm(FileName)
        ' Work's notes become Arial at \fs20 (half-points, so 10 pt) with "Office" in bold; the
        ' enforced size of 14 must override that 10.
        Main.fDB.PutContents(Work, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0\fs20\b Office\b0\par work notes\par}", "", -1, "")
        goReportOpts.ReportScope = ReportOptions.ReportScopes.All
        goReportOpts.IncludeContents = True
        ' Report Options, Contents tab: Enforce font size and name, at 14.
        goReportOpts.ContentsOptions.EnforceOptions = ReportOptions.ContentsConfig.FontEnforceOptions.EnforceFontNameAndSize
        goReportOpts.ContentsOptions.FontSize = 14
        Try
            Dim Wizard As New frmReportWizard
            Wizard.EnumAvailableWordProcessors()
            CallMember(Wizard, "GenerateRTF")

            Dim Report As New RichTextBox
            ' Loading the RTF into a RichTextBox lets each run's font be checked as it displays,
            ' rather than matching control words in the text.
            Report.Rtf = File.ReadAllText(Path.ChangeExtension(FileName, ".rtf"))
            For Each Text As String In {"Office", "work notes", "projects notes", "plans notes", "home notes"}
                ' Find returns -1 when the text is not present.
                Dim At As Integer = Report.Find(Text)
                Assert.True(At >= 0, Text & " missing")
                ' One font over the whole text: the enforced size, bold where the article has it.
                Report.Select(At, Text.Length)
                ' SelectionFont is Nothing when the selection spans more than one font, so a
                ' non-null font proves the whole text shares a single font.
                Dim Font As Drawing.Font = Report.SelectionFont
                Assert.True(Font IsNot Nothing AndAlso Font.Size = 14 AndAlso Font.Bold = (Text = "Office"), Text & " styled otherwise")
            Next
        Finally
            ' The enforcement and size are set back even on failure, because the shared options
            ' would otherwise carry into later reports.
            goReportOpts.ContentsOptions.EnforceOptions = ReportOptions.ContentsConfig.FontEnforceOptions.DontEnforce
            goReportOpts.ContentsOptions.FontSize = 10
        End Try
    End Sub

    <Fact>
    Public Sub TemplateEditIsCarriedIntoTheAttachedArticle()
        Dim Work, Projects As Integer
        Dim Main As frmMain = OpenInMainForm(NewSampleFile(Work, Projects))
        Dim ErrStr As String = ""
        Dim Meeting As New Templates.Template
        Meeting.TemplateName = "Meeting"
        Meeting.Location = Templates.TemplateLocations.LocalDB
        Meeting.Fields.Add("Date")
        Meeting.Fields.Add("Notes")
        Meeting.DefaultField = 1
        Assert.True(Main.fDB.AddTemplate(Meeting, Templates.TemplateLocations.LocalDB, -1, ErrStr), ErrStr)
        Assert.True(Main.AttachTemplate(Work, "Meeting", -1, ErrStr), ErrStr)

        ' The template as frmTemplateEditor leaves it: Notes renamed Minutes and a field added;
        ' then what frmTemplateManager does with an edited local template.
        Dim Edited As Templates.Template = Main.fDB.GetTemplate("Meeting", Templates.TemplateLocations.LocalDB, ErrStr)
        ' OriginalName keeps the old name, so the update can find the article's existing Notes
        ' field under its new name.
        With Edited.Fields.Item(1)
            .OriginalName = .Name
            .Name = "Minutes"
            .Renamed = True
        End With
        Edited.Fields.Add("Actions").Added = True
        ' This update rewrites the contents of the articles that carry the template, so the new
        ' field layout reaches Work.
        UpdateContentsWithAttachedTemplates(Main.fDB, Edited, -1)

        Dim TemplateName As String = ""
        Dim Fields As New FieldEncoderAndDecoder
        ' GetContents also returns the attached template's name through its ByRef argument.
        Fields.SplitIntoFields(Main.fDB.GetContents(Work, TemplateName))
        Assert.Equal("Meeting", TemplateName)
        Assert.Equal(3, Fields.Count)
        ' The fields keep their order: the renamed one stays second, and the added one comes last.
        Assert.Equal({"Date", "Minutes", "Actions"}, {Fields(0).FieldName, Fields(1).FieldName, Fields(2).FieldName})
        Assert.Contains("work notes", Fields(1).RTF)
    End Sub

End Class
