' Runs the main form's template commands, help routing, text formatting, link and picture
' insertion, history navigation, toolbar painting and a blocking web-page fetch. Template commands
' read and write through fDB for the article that ListboxSubs reports as current. They reuse the
' single frmTemplateManager dialog to pick a template, and most first call SaveContents so editor
' changes reach the database before it is altered. Afterwards they reload txtContents with
' SetContents. Bulk operations first copy the list's article IDs, then run inside one fDB
' transaction under one undo ID with a progress bar. GetWebPage turns the WebBrowser control's
' asynchronous navigation into a synchronous call, using gBrowserStatus, gWaitTicks and the
' timWebStatus timer as shared state.
Imports System.IO
Imports Filer_2012.FilerListBox
Imports Filer_2012.FilerListBox.FilerListLevel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' States of the shared browser fetch: InitBrowse sets Navigating, the Navigated event or the
    ''' status timer moves it to Navigated or NavigateFailed, and the timer resets it to NotInUse if
    ''' it fires while no fetch is pending.
    ''' </summary>
    Public Enum BrowserStates
        NotInUse
        Navigating
        Navigated
        NavigateFailed
    End Enum

    ''' <summary>
    ''' Each filer list box asks for the list one level above it; the cabinet level is the top and
    ''' gets Nothing, any other level gets the list box whose level value is one less than its own.
    ''' </summary>
    Private Sub lstCabinet_QueryParentList(ByVal ListLevel As FilerListBox.FilerListLevel, ByRef List As System.Windows.Forms.ListBox) Handles lstCabinet.QueryParentList, lstDrawer.QueryParentList, lstFolder.QueryParentList, lstItem.QueryParentList
        If ListLevel = ltCabinet Then
            '   we don't have a parent
            List = Nothing
        Else
            '   one of the other filers
            List = ListboxSubs.FilerListBoxGivenFilerListLevel(CType(ListLevel - 1, FilerListBox.FilerListLevel)).lstList
        End If
    End Sub

    ''' <summary>
    ''' SaveContents runs before the manager opens so that renaming or editing templates works on
    ''' what the user last typed.
    ''' </summary>
    Private Sub miManageTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miManageTemplates.Click
        Dim oTemplates As Templates

        oTemplates = New Templates
        SaveContents()

        '   load all templates, and make local dicated templates visible so that we can rename them.
        '   we must also respect hidden templates.

        oTemplates.FromString(frmTemplateManager.LoadTemplates(fDB, True, True, True, False))
        frmTemplateManager.ShowDialog(Me)


        ' When templates changed, the editor refreshes its template and reloads the current
        ' article from the database; dummystr receives GetContents' second output and is handed on
        ' to SetContents as the template name.
        If frmTemplateManager.Changed Then
            txtContents.UpdateTemplate()
            Dim dummystr As String = ""
            txtContents.SetContents(fDB.GetContents(txtContents.ArticleID, dummystr), txtContents.ArticleID, dummystr)
        End If

        frmTemplateManager.Close()

    End Sub

    ''' <summary>
    ''' Returns True only when the attachment record is written with ErrStr left empty; an empty
    ''' TemplateName returns False silently, and a template found in neither location shows a
    ''' message and returns False.
    ''' </summary>
    Public Function AttachTemplate(ByVal ID As Integer, ByVal TemplateName As String, ByVal UndoID As Integer, ByRef ErrStr As String) As Boolean
        Dim xTemplate As Templates.Template
        Dim Contents As String
        Dim dummy As String
        Dim rVal As Boolean
        Dim Template2 As Templates.TemplateLocations

        AttachTemplate = False
        rVal = False
        Contents = ""
        dummy = ""
        Template2 = Templates.TemplateLocations.LocalDB
        If TemplateName <> "" Then
            ' ErrStr is cleared here so the success test below reflects only the database calls
            ' made by this method.
            ErrStr = ""
            ' LocalOrGlobal lets a template be found in either database; its Location tells below
            ' which one supplied it.
            xTemplate = fDB.GetTemplate(TemplateName, Templates.TemplateLocations.LocalOrGlobal, ErrStr)
            If Not IsNothing(xTemplate) Then

                ' The stored contents are converted to the template's layout and written back
                ' before the attachment is recorded, all under the caller's UndoID so one undo
                ' reverses the whole attach.
                Contents = fDB.GetContents(ID, dummy)
                Contents = fDB.ConvertContentsToSpecifiedTemplate(Contents, TemplateName)
                fDB.PutContents(ID, Contents, "", UndoID, ErrStr)

                fDB.PutAttachedTemplate(ID, TemplateName, UndoID, ErrStr)
                ' The result is fixed here, so an error from the AddTemplate copy below reaches
                ' the caller through ErrStr without changing the returned value.
                If ErrStr = "" Then
                    rVal = True
                End If

                ' A template that came from the global database is copied into the local one with
                ' its Location switched to LocalDB first, so the article's file carries its own
                ' copy.
                If xTemplate.Location = Templates.TemplateLocations.GlobalDB Then
                    xTemplate.Location = Templates.TemplateLocations.LocalDB
                    '   put it in the local database
                    fDB.AddTemplate(xTemplate, Filer_2012.Templates.TemplateLocations.LocalDB, UndoID, ErrStr)

                    '   We don't need to call Templates.AddTemplate here because,
                    '   even if the Templates module is loaded, it will be reloaded
                    '   prior to being shown.
                End If

            Else
                MsgBox("Template not found: " & TemplateName)
            End If
        End If

        Return rVal

    End Function

    ''' <summary>
    ''' Attaches one template to the current article, refusing when one is already attached so that
    ''' detaching stays an explicit step.
    ''' </summary>
    Private Sub AttachTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miAttachTemplate.Click, AttachTemplateMenuItem.Click
        Dim err As String
        Dim templateToAttach As String

        ' display form to get name of template to attach
        ' give it to database manager to attach.

        '  save the contents in case the user has changed some things
        SaveContents()

        err = ""

        ' A non-empty name from GetAttachedTemplate means an attachment exists; the user is told
        ' and nothing changes.
        templateToAttach = fDB.GetAttachedTemplate(ListboxSubs.CurrentID())
        If templateToAttach <> "" Then
            MsgBox("The current NoteFiler Article already has a template attached to it. You must remove (detach) the current template before a new one can be attached.", , "Template already attached")
            Exit Sub
        End If


        '   load all templates, and make local dicated templates visible so that we can rename them.
        '   we must also respect hidden templates.

        frmTemplateManager.LoadTemplates(fDB, True, True, True, True)

        ' The dialog is modal; ChoosenTemplate stays empty when the user picks nothing, which
        ' leaves templateToAttach empty and skips the attach.
        frmTemplateManager.ShowDialog(Me)

        If frmTemplateManager.ChoosenTemplate <> "" Then
            templateToAttach = frmTemplateManager.ChoosenTemplate
        End If
        frmTemplateManager.Close()

        If templateToAttach <> "" Then
            ' The undo ID is created only now, once a template has been chosen, and labels this
            ' single step for undo.
            If AttachTemplate(ListboxSubs.CurrentID(), templateToAttach, fDB.Undo.GetUndoID("Attach Template"), err) Then
                '   update the rich text box
                Dim dummy As String = ""
                ' The article is re-read after conversion so the editor shows the converted
                ' contents together with the new template name.
                txtContents.SetContents(fDB.GetContents(ListboxSubs.CurrentID(), dummy), ListboxSubs.CurrentID(), templateToAttach)

            Else
                MsgBox(err)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Applies one template to every article in the current list, replacing any different template
    ''' already attached.
    ''' </summary>
    Private Sub AttachTemplateToAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAttachTemplateToAll.Click, AttachTemplateToAllMenuItem.Click
        Dim ErrStr As String
        Dim CurListBox As FilerListBox
        Dim NumItems As Integer
        Dim ItemIDs() As Integer
        Dim TemplateToAttach As String
        Dim DoAttach As Boolean
        Dim ItemID As Integer
        Dim i As Integer
        Dim undoid As Integer
        Dim templatefrmdb As String

        SaveContents()

        ErrStr = ""
        TemplateToAttach = ""
        ItemIDs = Nothing
        NumItems = 0


        ' As user to which template to attach to each item in the current list.
        ' Give the item and each ID and template to the database manager to attach the template.

        CurListBox = ListboxSubs.CurrentFilerListBox
        ' IDs are copied out before any dialog or database work; the array grows by one per item,
        ' so three items give sizes 1, 2 and 3 and NumItems ends at 3.
        With CurListBox.lstList
            For i = 0 To .Items.Count - 1
                ReDim Preserve ItemIDs(NumItems)
                ItemIDs(NumItems) = CType(.Items(i), FilerListBox.FilerListItem).ID
                NumItems = NumItems + 1
            Next
        End With

        ' An empty list skips the confirmation and template choice and shows only the message
        ' below.
        If NumItems > 0 Then
            If MsgBox("Are you certain that you want to attach a template to all Articles in the current list?" & vbCrLf & vbCrLf & _
                        "NOTE: Any templates that are already attached will be detached and the new template attached." _
                        , MsgBoxStyle.YesNo, "Please Confirm") = MsgBoxResult.Yes Then


                '   load all templates, and make local dicated templates visible so that we can rename them.
                '   we must also respect hidden templates.

                frmTemplateManager.LoadTemplates(fDB, True, True, True, True)
                frmTemplateManager.ShowDialog(Me)

                If frmTemplateManager.ChoosenTemplate <> "" Then
                    TemplateToAttach = frmTemplateManager.ChoosenTemplate
                End If
                frmTemplateManager.Close()

                If TemplateToAttach <> "" Then


                    ' One undo ID covers every article in the batch, and the transaction groups
                    ' all writes made in the loop.
                    undoid = fDB.Undo.GetUndoID("Attach Template to All")
                    StartProgress("Attaching Template...", NumItems)
                    fDB.BeginTransaction()
                    For ItemID = 0 To NumItems - 1
                        DoAttach = False
                        ' From here i holds an article ID rather than a list index.
                        i = ItemIDs(ItemID)
                        DoAttach = True
                        ' Progress runs from 1 to NumItems, one step per article.
                        UpdateProgress(ItemID + 1)

                        '   does the item already have a template attached ?
                        templatefrmdb = fDB.GetAttachedTemplate(i)
                        If templatefrmdb <> "" Then
                            ' An article already carrying the chosen template is neither detached
                            ' nor reattached; one carrying another template is detached first, and
                            ' a failed detach leaves it unchanged.
                            If templatefrmdb <> TemplateToAttach Then
                                If Not DetachTemplate(i, undoid) Then
                                    '   detach failed.
                                    DoAttach = False
                                End If
                            End If
                        End If

                        If DoAttach Then
                            ' templatefrmdb still holds the name read before any detach, so this
                            ' repeats the skip for articles that already had the chosen template.
                            If templatefrmdb <> TemplateToAttach Then
                                AttachTemplate(i, TemplateToAttach, undoid, ErrStr)
                            End If
                        End If


                    Next
                    ' Progress is closed before the transaction ends; afterwards the editor
                    ' reloads whichever article is current so it reflects the converted contents.
                    EndProgress("Attach Templates Complete...")
                    fDB.EndTransaction()

                    '   update the rich text box
                    Dim dummy As String = ""
                    txtContents.SetContents(fDB.GetContents(ListboxSubs.CurrentID(), dummy), ListboxSubs.CurrentID(), TemplateToAttach)
                End If
            End If
        Else
            MsgBox("The current list has no Articles to attach a template to.", MsgBoxStyle.Information, "Unable to Attach Template")
        End If



    End Sub

    ''' <summary>
    ''' Detaching writes an empty template name for the article; the result is True only when the
    ''' write leaves err empty. The contents are not converted back.
    ''' </summary>
    Public Function DetachTemplate(ByVal ID As Integer, ByVal UndoID As Integer) As Boolean
        Dim err As String

        err = ""

        fDB.PutAttachedTemplate(ID, "", UndoID, err)

        DetachTemplate = False

        If err = "" Then
            DetachTemplate = True
        End If


    End Function

    Private Sub DetachTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miDetachTemplate.Click, DetachTemplateMenuItem.Click
        Dim ItemID As Integer
        Dim templatefrmdb As String

        SaveContents()

        ItemID = ListboxSubs.CurrentID()

        ' The attached name is read only to show it in the confirmation; with no template attached
        ' the prompt shows empty quotes and the detach still runs.
        templatefrmdb = fDB.GetAttachedTemplate(ItemID)

        If MsgBox("Are you certain that you want to detach the template '" & templatefrmdb & "' from this article?", MsgBoxStyle.YesNo, "Please Confirm") = MsgBoxResult.Yes Then
            ' On success the editor reloads the article with no template name.
            If DetachTemplate(ItemID, fDB.Undo.GetUndoID("Detach Template")) Then
                '   update the text box
                txtContents.SetContents(fDB.GetContents(ItemID, templatefrmdb), ItemID, "")
            End If
        End If


    End Sub

    ''' <summary>
    ''' Confirms first, then collects the list's IDs and detaches each one inside one transaction
    ''' and under one undo ID.
    ''' </summary>
    Private Sub DetachTemplateFromAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDetachTemplateFromAll.Click, DetachTemplateFromAllMenuItem.Click
        Dim ItemIDs() As Integer
        Dim ItemID As Integer
        Dim NumItems As Integer
        Dim i As Integer
        Dim undoid As Integer
        Dim CurListBox As FilerListBox

        SaveContents()

        ItemIDs = Nothing
        NumItems = 0

        '   Give each item ID in the current list to the database manager to detach the template.

        If MsgBox("Are you certain that you want to detach the templates from all articles in the current list?", MsgBoxStyle.YesNo, "Please Confirm") = MsgBoxResult.Yes Then
            CurListBox = ListboxSubs.CurrentFilerListBox
            With CurListBox.lstList
                For i = 0 To .Items.Count - 1
                    ReDim Preserve ItemIDs(NumItems)
                    ItemIDs(NumItems) = CType(.Items(i), FilerListBox.FilerListItem).ID
                    NumItems = NumItems + 1
                Next
            End With
            StartProgress("Detaching Templates...", NumItems)
            fDB.BeginTransaction()
            ' Here the undo ID is requested after the transaction begins, whereas the
            ' attach-to-all command requests it before.
            undoid = fDB.Undo.GetUndoID("Detach Templates from All")
            For ItemID = 0 To NumItems - 1
                UpdateProgress(ItemID + 1)
                If DetachTemplate(ItemIDs(ItemID), undoid) Then
                    '   update the text box
                    Dim dummy As String = ""
                    ' The editor is reloaded for each detached article in turn, so afterwards it
                    ' shows the last article in the list rather than necessarily the selected one.
                    txtContents.SetContents(fDB.GetContents(ItemIDs(ItemID), dummy), ItemIDs(ItemID), "")
                End If
            Next
            EndProgress("Detach Templates Complete...")
            fDB.EndTransaction()
        End If


    End Sub

    Private Sub miUpdateAttachedTemplates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUpdateAttachedTemplates.Click
        Dim err As String
        Dim template As Templates.Template

        err = ""

        ' The current article's attached template name is looked up only in the global database,
        ' and that template is passed with a fresh undo ID to UpdateContentsWithAttachedTemplates.
        ' No SaveContents call comes first here.
        template = fDB.GetTemplate(fDB.GetAttachedTemplate(ListboxSubs.CurrentID), Templates.TemplateLocations.GlobalDB, err)
        UpdateContentsWithAttachedTemplates(fDB, template, fDB.Undo.GetUndoID("Update Attached Templates"))

    End Sub


    ''' <summary>
    ''' Stores a template on the current item for its children rather than attaching it to the item
    ''' itself.
    ''' </summary>
    Private Sub AttachTemplateForAllChildren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAttachTemplateForAllChildren.Click, AttachTemplateForAllChildrenMenuItem.Click
        Dim template As String
        Dim templateLoc As Filer_2012.Templates.TemplateLocations
        Dim err As String

        SaveContents()

        template = ""
        err = ""

        templateLoc = Filer_2012.Templates.TemplateLocations.LocalDB

        '   load all templates, and make local dicated templates visible so that we can rename them.
        '   we must also respect hidden templates.
        frmTemplateManager.LoadTemplates(fDB, False, True, True, True)

        frmTemplateManager.ShowDialog(Me)

        If frmTemplateManager.ChoosenTemplate <> "" Then
            template = frmTemplateManager.ChoosenTemplate
            templateLoc = Filer_2012.Templates.TemplateLocations.LocalDB
        End If
        frmTemplateManager.Close()

        If template <> "" Then
            err = ""
            ' An empty err after the call is treated as success, and the label beside the list
            ' then shows the assigned name.
            fDB.PutTemplateForChildren(ListboxSubs.CurrentID(), template, fDB.Undo.GetUndoID("Apply Template for all children"), err)
            If err = "" Then
                MsgBox("The template was succesfully assigned.")
                lblForChildren.Text = "Children Tpl: " & template
            Else
                MsgBox("There was a problem assigning the template: " & err)
            End If
        End If


    End Sub

    Private Sub miUnassignTemplateForAllChildren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDetachTemplateForAllChildren.Click
        Dim err As String

        SaveContents()
        err = ""
        ' An empty name clears the children template; the undo label text is the same as when
        ' assigning one.
        fDB.PutTemplateForChildren(ListboxSubs.CurrentID(), "", fDB.Undo.GetUndoID("Apply Template for all children"), err)
        If err = "" Then
            MsgBox("The template for children was succesfully detached.")
            ' On success the label is hidden rather than cleared.
            lblForChildren.Visible = False
        Else
            MsgBox("There was a problem detaching the template for children: " & err)
        End If

    End Sub

    ''' <summary>
    ''' Editor contents are saved before help opens, as the other help menu commands do.
    ''' </summary>
    Private Sub miHelp_Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelp_Contents.Click
        Me.SaveContents()
        Help.ShowContextHelp("Contents")
    End Sub

    Private Sub dlgOpen_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlgOpen.HelpRequest
        ShowCommonDialogHelp()
    End Sub

    Private Sub dlgSave_HelpRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles dlgSave.HelpRequest
        ShowCommonDialogHelp()
    End Sub

    ''' <summary>
    ''' F1 on the form picks a topic from the control that last had focus; all four list levels
    ''' share one topic, and other focus values show nothing.
    ''' </summary>
    Private Sub frmMain_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Select Case gFocusItem
            Case GlobalVars.FocusItem.Contents
                Help.ShowContextHelp("WorkingWithFilerContents")
            Case GlobalVars.FocusItem.Cabinet
                Help.ShowContextHelp("AddingCabinets")
            Case GlobalVars.FocusItem.Drawer
                Help.ShowContextHelp("AddingCabinets")
            Case GlobalVars.FocusItem.Folder
                Help.ShowContextHelp("AddingCabinets")
            Case GlobalVars.FocusItem.Item
                Help.ShowContextHelp("AddingCabinets")
        End Select

    End Sub

    Private Sub miHelp_SearchForHelpOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelp_SearchForHelpOn.Click
        Me.SaveContents()
        Help.ShowContextHelp("Index")
    End Sub

    Private Sub miHelp_KeyboardShortcuts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelp_KeyboardShortcuts.Click
        Me.SaveContents()
        Help.ShowContextHelp("KeyboardShortcuts")
    End Sub

    ''' <summary>
    ''' Maps mHelpContext, which must already name the operation the open or save dialog is serving,
    ''' to a help topic; values with no case show nothing.
    ''' </summary>
    Private Sub ShowCommonDialogHelp()
        Select Case Me.mHelpContext
            Case HelpContexts.Backup
                Help.ShowContextHelp("Backup")
            Case HelpContexts.Compact
                Help.ShowContextHelp("Compact")
            Case HelpContexts.Import
                Help.ShowContextHelp("Import")
            Case HelpContexts.Merge
                Help.ShowContextHelp("Merge")
            Case HelpContexts.NewFile
                Help.ShowContextHelp("NewFile")
            Case HelpContexts.Open
                Help.ShowContextHelp("OpenFile")
            Case HelpContexts.Restore
                Help.ShowContextHelp("Restore")
            Case HelpContexts.SaveAs
                Help.ShowContextHelp("SaveFileAs")
        End Select
    End Sub

    Private Sub CheckForUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miHelpCheckForUpdate.Click
        GlobalVars.CheckForUpdate(True)
    End Sub

    ''' <summary>
    ''' The support page is first fetched with a 10-second limit, and it opens in the default
    ''' browser only if the fetched text contains the product name, which serves as a connectivity
    ''' test.
    ''' </summary>
    Private Sub miHelpSupportOnTheWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miHelpSupportOnTheWeb.Click
        Dim url As String = "http://www.brightfieldlabs.example/support/index.htm"

        Dim page As String

        page = ""

        page = GetWebPage(url, 10, False)
        ' When offline, on timeout or on failure GetWebPage returns an empty string, InStr gives
        ' 0, and the no-access message is shown.
        If InStr(page, "NoteFiler") > 0 Then
            Try
                ' Process.Start with a URL hands it to the system's default browser; a failure
                ' there is reported rather than thrown.
                Diagnostics.Process.Start(url)
            Catch ex As Exception
                MsgBox("NoteFiler was not able to display the Brightfield Labs support page. Error message: " & ex.Message, MsgBoxStyle.Information, "Notice")
            End Try
        Else
            MsgBox("The NoteFiler support page could not be accessed. Most likely this is because your computer does not currently have access to the Internet. Please make sure your web browser is working and try again.", MsgBoxStyle.Information, "Notice")
        End If

    End Sub

    ''' <summary>
    ''' Each formatting command acts on the current styled editor through moTextFormatting, and its
    ''' Boolean result is assigned straight to txtContents.Changed, which marks the article for
    ''' saving.
    ''' </summary>
    Private Sub miClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miClearAll.Click
        txtContents.Changed = moTextFormatting.ClearAll(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miLeftJustify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miLeftJustify.Click
        txtContents.Changed = moTextFormatting.LeftJustify(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miCenterJustify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miCenterJustify.Click
        txtContents.Changed = moTextFormatting.CenterJustify(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miRightJustify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRightJustify.Click
        txtContents.Changed = moTextFormatting.RightJustify(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miBold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBold.Click
        txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Bold, GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miItalic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miItalic.Click
        txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Italic, GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miUnderline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miUnderline.Click
        txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Underline, GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miStikeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miStrikeOut.Click
        txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Strikeout, GlobalVars.goCurStyledTextEditor)
    End Sub


    Private Sub miBullets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miBullets.Click
        txtContents.Changed = moTextFormatting.ToggleBullet(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miParagraphIndents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miParagraphIndents.Click
        ' This command and the font colour command also receive the form itself.
        txtContents.Changed = moTextFormatting.PargraphIndent(GlobalVars.goCurStyledTextEditor, Me)
    End Sub

    Private Sub miFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFont.Click
        ' Font and plain-text conversion go through txtContents' own methods and set nothing on
        ' Changed here.
        txtContents.SetFont()
    End Sub

    Private Sub miSelectionToPlainText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSelectionToPlainText.Click
        txtContents.ChangeSelectionToPlainText()
    End Sub

    Private Sub miSuperscript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSuperscript.Click
        txtContents.Changed = moTextFormatting.ToggleSuperscript(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miSubscript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSubscript.Click
        txtContents.Changed = moTextFormatting.ToggleSubscript(GlobalVars.goCurStyledTextEditor)
    End Sub

    Private Sub miFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFontColor.Click
        txtContents.Changed = moTextFormatting.FontColor(GlobalVars.goCurStyledTextEditor, Me)
    End Sub

    Private Sub miFontSizeLarger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFontSizeLarger.Click
        ' The size commands also receive the contents toolbar along with the editor.
        txtContents.Changed = moTextFormatting.FontLarger(GlobalVars.goCurStyledTextEditor, txtContents.tbContentsToolbar)
    End Sub

    Private Sub miFontSizeSmaller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFontSizeSmaller.Click
        txtContents.Changed = moTextFormatting.FontSmaller(GlobalVars.goCurStyledTextEditor, txtContents.tbContentsToolbar)
    End Sub


    Private Sub frmMain_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        ' Menu item captions are refreshed each time the form regains focus.
        UpdateMenuItemText()
    End Sub

    ''' <summary>
    ''' Inserts a link to another item as text in the current editor, or beeps when no editor is
    ''' current.
    ''' </summary>
    Private Sub miInsertObjectLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miInsertObjectLink.Click
        Dim sNewText As String
        If (GlobalVars.goCurEditor IsNot Nothing) Then
            If (mfrmAddLink IsNot Nothing) Then
                mfrmAddLink = Nothing
            End If
            ' A new dialog is created on each use, so no earlier choice carries over.
            mfrmAddLink = New frmInsertLink
            mfrmAddLink.ShowDialog(Me)

            ' A LinkID of -1 means no target was chosen, so nothing is inserted even after OK.
            If (mfrmAddLink.OKClicked AndAlso mfrmAddLink.LinkID <> -1) Then
                With goCurEditor
                    sNewText = "[" & mfrmAddLink.LinkText & "] www.filerlink." & mfrmAddLink.LinkID & " "
                    .SelectedText = sNewText
                    txtContents.Changed = True
                End With
            End If
            mfrmAddLink.Close()
        Else
            Beep()
        End If
    End Sub

    Private Sub tbBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbBack.Click, miBack.Click

        ' Saves before moving through history so that edits to the article being left are written
        ' first.
        SaveContents()
        NavHistory.Back()

    End Sub

    Private Sub tbForward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbForward.Click, miForward.Click

        SaveContents()
        NavHistory.Forward()
    End Sub

    ''' <summary>
    ''' Returns Folder when it names an existing directory and otherwise the user's My Documents
    ''' path; for example an empty string or a deleted folder both yield My Documents.
    ''' </summary>
    Public Function FolderExists(ByVal Folder As String) As String
        Dim oFolder As DirectoryInfo = Nothing

        If Folder <> "" Then
            oFolder = New DirectoryInfo(Folder)
        End If
        If Not IsNothing(oFolder) AndAlso oFolder.Exists Then
            FolderExists = Folder
        Else
            FolderExists = FileIO.SpecialDirectories.MyDocuments
        End If

    End Function

    Private Sub miInsertPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miInsertPicture.Click
        Dim oPic As PictureBox

        With dlgOpen
            .Title = "Choose the picture to insert..."
            ' The dialog starts in the last picture folder, or in My Documents if that folder is
            ' gone.
            .InitialDirectory = FolderExists(Preferences.iLastVisitedPictureFolder)
            .FileName = ""
            .DefaultExt = ".jpeg"
            .Filter = "Pictures (*.BMP;*.JPG;*.GIF;*.TIF;*.PNG)|*.BMP;*.JPG;*.JPEG;*.GIF;*.PNG;*.TIF|All files (*.*)|*.*"
            If .ShowDialog(Me) = DialogResult.OK Then
                '    set the last visited folder for pictures
                Preferences.iLastVisitedPictureFolder = GlobalVars.FolderGivenFullPath(.FileName)

                '   Insert the picture.
                Try
                    oPic = New PictureBox
                    ' The image goes through the clipboard because the editor's Paste is used to
                    ' insert it; this replaces whatever the user had on the clipboard.
                    oPic.Load(.FileName)

                    '   use Clipboard.SetDataObject for Vista and Windows 7 compatability
                    Clipboard.SetDataObject(oPic.Image, True)

                    ' With copy set to True the clipboard keeps its own copy of the data, so the
                    ' PictureBox can be disposed before the paste.
                    oPic.Dispose()
                    oPic = Nothing

                    goCurStyledTextEditor.Paste()
                Catch ex As Exception
                    ' Load, clipboard and paste errors all end here as a message; no partial
                    ' insert is undone.
                    MsgBox("Could not insert picture: " & ex.Message, MsgBoxStyle.Information, Nothing)
                End Try
            End If

        End With

    End Sub

    ''' <summary>
    ''' Toolstrip renderer that paints the strip background as a vertical gradient between two fixed
    ''' colours; its other overrides only call the base renderer.
    ''' </summary>
    Public Class tbRenderer
        Inherits ToolStripProfessionalRenderer

        Protected Overrides Sub OnRenderToolStripBackground(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
            DrawGradient(e.Graphics, e.ToolStrip.ClientRectangle, GraphicsSubs.GraphicsGradientStyle.Vertical, Color.FromArgb(230, 230, 210), Color.FromArgb(200, 200, 180), True)
        End Sub

        Protected Overrides Sub OnRenderButtonBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderButtonBackground(e)
        End Sub

        Protected Overrides Sub OnRenderItemImage(ByVal e As System.Windows.Forms.ToolStripItemImageRenderEventArgs)
            MyBase.OnRenderItemImage(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripStatusLabelBackground(ByVal e As System.Windows.Forms.ToolStripItemRenderEventArgs)
            MyBase.OnRenderToolStripStatusLabelBackground(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripContentPanelBackground(ByVal e As System.Windows.Forms.ToolStripContentPanelRenderEventArgs)
            MyBase.OnRenderToolStripContentPanelBackground(e)
        End Sub

        Protected Overrides Sub OnRenderToolStripPanelBackground(ByVal e As System.Windows.Forms.ToolStripPanelRenderEventArgs)
            MyBase.OnRenderToolStripPanelBackground(e)
        End Sub
    End Class

    ''' <summary>
    ''' Clears a band across the full client width from 4 pixels above the toolbar panel to 12
    ''' pixels below it, then draws a rounded border slightly larger than the panel.
    ''' </summary>
    Private Sub DrawToolbarBorder()
        Dim oRect As Rectangle

        With pnlToolbar
            '   setup rectangle and clear oldest image
            '   erase toolbar area manually because there sometimes appear to be lines (?) at his location.
            oRect = New Rectangle(.Left - 8, .Top - 4, .Width + 12, .Height + 9)

            Me.CreateGraphics.FillRectangle(New SolidBrush(BackColor), New Rectangle(0, .Top - 4, ClientRectangle.Width, .Height + 16))

            '   draw the border around the toolbar.
            Try
                ' Exceptions from theming or drawing are swallowed so a paint pass never throws.
                tbStandard.BackColor = gThemeColors.FaceNormal.Color
                DrawBorder(Me.CreateGraphics, oRect, 7, GraphicsBorderStyle.Rounded, Me.BackColor, gThemeColors.BorderNormal.Color, gThemeColors.FaceNormal.Color, False)
            Catch
            End Try
        End With



    End Sub
    ''' <summary>
    ''' Each repaint redraws the toolbar border and the panel borders.
    ''' </summary>
    Public Sub frmMain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawToolbarBorder()
        DrawPanelBorders()
    End Sub

    Private Sub pnlToolbar_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlToolbar.Resize
        ResizeToolbar()

    End Sub

    ''' <summary>
    ''' One-shot queue timer: if the queued list has no selection it selects the first row, then it
    ''' drops the queued item and disables itself until re-enabled.
    ''' </summary>
    Private Sub timQueue_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timQueue.Tick

        If Not IsNothing(mQueueFirstItem) Then
            If mQueueFirstItem.List.SelectedIndex = -1 Then
                mQueueFirstItem.List.SelectedIndex = 0
            End If
            mQueueFirstItem = Nothing
        End If
        timQueue.Enabled = False

    End Sub

    '   update controls after theme change
    Public Sub UpdateAfterThemeChange()
        ' The paint handler is called directly with fresh Graphics so the borders redraw in the
        ' new theme colours at once, then each themed control updates itself.
        frmMain_Paint(Me, New PaintEventArgs(Me.CreateGraphics, Me.ClientRectangle))
        Me.txtContents.UpdateAfterThemeChange()
        Me.lstCabinet.UpdateAfterThemeChange()
        Me.lstDrawer.UpdateAfterThemeChange()
        Me.lstFolder.UpdateAfterThemeChange()
        Me.lstItem.UpdateAfterThemeChange()
    End Sub


    Private Sub pnlOpenFileNotice_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlOpenFileNotice.Paint
        With pnlOpenFileNotice
            ' BackColor is assigned only when it differs, because setting it invalidates the panel
            ' and would otherwise trigger another paint on every paint.
            If (.BackColor <> gThemeColors.DialogBackColor.Color) Then
                .BackColor = gThemeColors.DialogBackColor.Color
            End If

            '   round rect border to match the Edit Cabinet window
            GraphicsSubs.DrawBorder(.CreateGraphics, .ClientRectangle, 7, GraphicsSubs.GraphicsBorderStyle.Rounded, _
                                    Me.BackColor, GlobalVars.gThemeColors.BorderNormal.Color, SystemColors.Info, True)
        End With
    End Sub


    ''' <summary>
    ''' A completed navigation ends the wait in GetWebPage and stops the status timer.
    ''' </summary>
    Private Sub WebBrowser_Navigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser.Navigated
        gBrowserStatus = BrowserStates.Navigated
        timWebStatus.Enabled = False
        gWaitTicks = 0
    End Sub

    ''' <summary>
    ''' While a fetch is Navigating each tick adds one to gWaitTicks and gives up at
    ''' BrowserWaitTimeInSeconds ticks; a tick arriving in any other state stops the browser and
    ''' resets it to NotInUse.
    ''' </summary>
    Private Sub timWebStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timWebStatus.Tick

        If gBrowserStatus <> BrowserStates.Navigating Then
            WebBrowser.Stop()
            timWebStatus.Enabled = False
            gBrowserStatus = BrowserStates.NotInUse
        Else
            gWaitTicks = gWaitTicks + 1
            ' For example, with a limit of 10 the tenth tick stops the browser and marks the fetch
            ' failed, which ends the wait loop in GetWebPage.
            If gWaitTicks >= BrowserWaitTimeInSeconds Then
                WebBrowser.Stop()
                gBrowserStatus = BrowserStates.NavigateFailed
                timWebStatus.Enabled = False
                gWaitTicks = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Must run before Navigate or Refresh so that the wait loop sees Navigating and the timer
    ''' starts counting from zero.
    ''' </summary>
    Private Sub InitBrowse()
        gWaitTicks = 0
        gBrowserStatus = BrowserStates.Navigating
        timWebStatus.Enabled = True
    End Sub

    ''' <summary>
    ''' Fetches a page synchronously through the form's WebBrowser and returns its text, or an empty
    ''' string when offline, failed or timed out.
    ''' </summary>
    Public Function GetWebPage(ByVal URL As String, Optional ByVal WaitTimeInSeconds As Integer = 5, Optional ByVal Refresh As Boolean = False) As String
        Dim uri As Uri
        Dim page As String

        page = ""

        'uri is just a convenient object that wraps our url string for the 
        'navigate method
        uri = New Uri(URL)

        'Set the status so user knows what's happening
        Me.SetStatusText("Contacting: " & URL)

        ' This value is the tick limit the status timer uses for this fetch.
        Me.BrowserWaitTimeInSeconds = WaitTimeInSeconds


        Call InitBrowse()
        'Call the navigate method
        With WebBrowser
            ' When the browser reports being offline nothing is requested and page stays empty.
            If Not .IsOffline Then
                '   make it blank so that we don't just get the page in memory.
                .DocumentText = ""

                '   navigate to the page
                .Navigate(uri)

                ' DoEvents lets the Navigated event and timer ticks run while this loop waits;
                ' other user input is processed during the wait as well.
                While gBrowserStatus = BrowserStates.Navigating
                    Application.DoEvents()
                End While

                If gBrowserStatus = BrowserStates.Navigated Then
                    page = .DocumentText
                End If

            End If
        End With

        ' Refresh repeats the fetch with the browser's Refresh, and its result replaces the first
        ' page only if it succeeds.
        If Refresh Then
            Call InitBrowse()
            With WebBrowser
                If Not .IsOffline Then
                    '   make it blank so that we don't just get the page in memory.
                    .DocumentText = ""

                    '   refresh
                    .Refresh()

                    While gBrowserStatus = BrowserStates.Navigating
                        Application.DoEvents()
                    End While

                    If gBrowserStatus = BrowserStates.Navigated Then
                        page = .DocumentText
                    End If

                End If
            End With
        End If


        ' The status text set above is cleared whatever the outcome.
        ClearStatusText()

        GetWebPage = page

    End Function

    Private Sub miSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSave.Click

        ' Saves editor contents and preferences, with status text before and after.
        SetStatusText("Saving...")
        SaveContents()
        SavePreferences()
        SetStatusText("Save Complete.")


    End Sub

    Private Sub RenameFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miRenameFile.Click
        RenameFile()
    End Sub

    Private Sub DeleteFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miDeleteFile.Click
        DeleteFile()
    End Sub

    ''' <summary>
    ''' Pairs a name with a creation date.
    ''' </summary>
    Public Structure F_Info
        Dim Name As String
        Dim DateCreated As Date
    End Structure

End Class
