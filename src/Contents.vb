' Contents is a user control that hosts two editors: a plain rich-text box (txtContents) and a
' template box (txtTemplate). It shows one of them according to ContentsType and sends every edit,
' clipboard and format call to the one showing. SetContents loads an article, attaching or
' detaching its template and filling the created and modified labels. Events from both boxes, from
' the toolbar and from the font dialog pass through here and are raised again to the host. The
' host must answer QueryDataSource and the date queries through their ByRef parameters. The editor
' being formatted is always GlobalVars.goCurStyledTextEditor, and mKeepFocus links a formatting
' action to the lost-focus event that follows it.
Option Strict On
Option Explicit On

Public Class Contents

    ' internal classes
    Public Class ContentsEventArgs
        ''' <summary>
        ''' Carries the article ID raised with IDChanged after SetContents loads a record.
        ''' </summary>
        Public ID As Integer = 0
        Public Sub New(ByVal ID As Integer)
            Me.ID = ID
        End Sub
    End Class

    ''' <summary>
    ''' Chooses which of the two hosted boxes is visible and receives the routed calls: Normal uses
    ''' txtContents and Template uses txtTemplate.
    ''' </summary>
    Public Enum ContentsTypes
        Normal = 0
        Template = 1
    End Enum

    ' Event declarations
    Public Event ContentsGotFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsLostFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsTextChanged(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsClicked(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsDoubleClicked(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
    Public Event ContentsSelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs)
    Public Event IDChanged(ByVal sender As Object, ByVal e As ContentsEventArgs)
    Public Event BoldClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ItalicClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event UnderlineClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event BulletClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FontNameChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs)

    ''' <summary>
    ''' The host fills FilerDB by reference. UpdateTemplate and SetContents use the returned object
    ''' without a Nothing check, so a handler must always supply the database.
    ''' </summary>
    Public Event QueryDataSource(ByRef FilerDB As FilerDatabase)
    ''' <summary>
    ''' DateAsText is filled by reference. SetContents passes the same string variable to both date
    ''' queries, so a modified-date handler that leaves it untouched leaves the created date in it.
    ''' </summary>
    Public Event QueryDateCreated(ByVal ID As Integer, ByRef DateAsText As String)
    Public Event QueryDateModified(ByVal ID As Integer, ByRef DateAsText As String)
    Public Event DisableFormatMenuItems(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EnableFormatMenuItems(ByVal sender As Object, ByVal e As System.EventArgs)

    ' Local variables
    Private WithEvents mBigEditor As frmBigEditor
    ''' <summary>
    ''' Shared by every formatting path. Its IgnoreAttrChange flag is raised while the toolbar font
    ''' list is set up in code, so the font handlers skip changes that the user did not make.
    ''' </summary>
    Private WithEvents moTextFormatting As TextFormatting = New TextFormatting
    Private mContentsType As ContentsTypes = ContentsTypes.Normal
    ''' <summary>
    ''' Set by SetContents and UpdateTemplate from the local database. It stays Nothing for plain
    ''' articles and after a detach.
    ''' </summary>
    Private mCurrentTemplate As Templates.Template = Nothing
    Private mTemplateName As String = ""
    ''' <summary>
    ''' Filled once in Contents_Load from GlobalVars.EnumFonts. FontNameChangedHandler validates
    ''' names against it, so only fonts listed here are ever applied.
    ''' </summary>
    Private mFontList() As String
    Private WithEvents mfrmFont As frmFont
    Private mCurEditor As RichTextBox ' current editor that is being manipulated on the Contents control
    ''' <summary>
    ''' Set True by GetCurrentEditor whenever an editor exists. The next lost-focus event from
    ''' either box is then not raised, and the flag is cleared there, so one action suppresses at
    ''' most one event.
    ''' </summary>
    Private mKeepFocus As Boolean = False
    Private WithEvents mfrmParagraphProps As frmParagraphAttrs
    Private mShowCreateEditDates As Boolean = True
    ''' <summary>
    ''' SetContents holds this True while it loads a record and sets it back to False at the end.
    ''' This class only sets it.
    ''' </summary>
    Public SuppressDrawToolbar As Boolean = False

    ''' <summary>
    ''' Reads or sets the dirty flag of whichever box ContentsType selects, so callers need not know
    ''' the current mode.
    ''' </summary>
    Public Property Changed() As Boolean
        Get
            If (mContentsType = ContentsTypes.Normal) Then
                Return (txtContents.Changed)
            Else
                Return (txtTemplate.Changed)
            End If
        End Get
        Set(ByVal Value As Boolean)
            If (mContentsType = ContentsTypes.Normal) Then
                txtContents.Changed = Value
            Else
                txtTemplate.Changed = Value
            End If
        End Set
    End Property

    Public Property ShowCreateEditDates() As Boolean
        Get
            Return mShowCreateEditDates
        End Get
        Set(ByVal Value As Boolean)
            mShowCreateEditDates = Value
            ' Runs the layout again at once, because the editors' height and the labels'
            ' visibility depend on this flag.
            Contents_Resize(Me, New System.EventArgs())
        End Set
    End Property

    Public Sub Redo()
        If (mContentsType = ContentsTypes.Normal) Then
            ' In Normal mode the rich text box sits three levels deep inside txtContents, and undo
            ' and redo go straight to it.
            txtContents.txtContents.txtContents.Redo()
            txtContents.txtContents.txtContents.Invalidate() ' Mono's Redo does not repaint the box
        Else
            txtTemplate.Redo()
        End If
    End Sub

    ''' <summary>
    ''' Like Undo and Redo, this answers for the visible box only, so a menu built from it reflects
    ''' the current mode.
    ''' </summary>
    Public Function CanRedo() As Boolean
        If (mContentsType = ContentsTypes.Normal) Then
            Return txtContents.txtContents.txtContents.CanRedo
        Else
            Return txtTemplate.CanRedo
        End If
    End Function

    Public Function CanUndo() As Boolean
        If (mContentsType = ContentsTypes.Normal) Then
            Return txtContents.txtContents.txtContents.CanUndo
        Else
            Return txtTemplate.CanUndo()
        End If
    End Function

    Public Sub Undo()
        If (mContentsType = ContentsTypes.Normal) Then
            If txtContents.txtContents.txtContents.CanUndo Then
                txtContents.txtContents.txtContents.Undo()
                txtContents.txtContents.txtContents.Invalidate() ' Mono's Undo does not repaint the box
            End If
        Else
            ' Undo runs only when the box reports something to undo, so calling it on an empty
            ' history does nothing.
            If txtTemplate.CanUndo Then
                txtTemplate.Undo()
            End If
        End If
    End Sub

    ' called when user selects File|Save Template (non-global)
    Public Sub UpdateTemplate()
        ' With no template attached there is nothing to reload. Otherwise the template is read
        ' again from the local database by its stored name, so later loads use the saved field
        ' layout.
        If Not IsNothing(mCurrentTemplate) Then
            Dim sLastError As String = ""
            Dim oDBase As FilerDatabase = Nothing

            RaiseEvent QueryDataSource(oDBase)

            mCurrentTemplate = oDBase.GetTemplate(mTemplateName, Templates.TemplateLocations.LocalDB, sLastError)
        End If
    End Sub

    ''' <summary>
    ''' Loads one article. It saves pending edits, then picks plain or template mode, fits the
    ''' contents to the template's fields, and refreshes undo, ID and date display. An empty
    ''' TemplateName means a plain article. If a template cannot be found, or its field count
    ''' differs from the article's, the template is detached in the database and the article loads
    ''' as plain text.
    ''' </summary>
    Public Sub SetContents(ByVal Contents As String, ByVal ID As Integer, ByVal TemplateName As String)
        ' *** save current record if there are changes
        ' *** load new contents into contents box and paint it on display
        ' *** update date created and last modified
        ' *** roget ID number set in routine calling this method
        Dim strLastError As String = ""
        Dim oDBase As FilerDatabase = Nothing
        ' Static, so it persists across calls. A nested call made while a load is under way still
        ' runs the save, then returns before touching any state.
        Static sbInRoutine As Boolean = False

        frmMain.SaveContents()
        If (sbInRoutine = True) Then
            Exit Sub
        End If
        sbInRoutine = True
        SuppressDrawToolbar = True

        ' get db reference
        RaiseEvent QueryDataSource(oDBase)

        ' Any template from the previous article is dropped, so a plain article never keeps an old
        ' template.
        If mCurrentTemplate IsNot Nothing Then
            mCurrentTemplate = Nothing
        End If

        If (TemplateName <> "") Then
            ' article uses a template

            mTemplateName = TemplateName
            mCurrentTemplate = oDBase.GetTemplate(TemplateName, Templates.TemplateLocations.LocalDB, strLastError)
            ' added 3/31/2003 to fix bug - prevents us from calling ConvertContentsToSpecifiedTemplate if unnecessary
            If Not IsNothing(mCurrentTemplate) AndAlso InStr(Contents, "{\par\filerfield") = 0 Then
                Dim oTemp1 As String

                oTemp1 = oDBase.ConvertContentsToSpecifiedTemplate(Contents, mTemplateName)

                If (oTemp1 <> Contents) Then
                    Contents = oTemp1
                End If
            End If

            ' make sure there are the same # fields in the template as the article - this can happen
            '  if template is changed without updating all articles - it would throw a subscript out
            '  of range error if we made this check after splitintofields()

            ' NOTE: this should not happen anymore but we leave the code in just to be safe - 3/31/2003
            Dim oEncode As FieldEncoderAndDecoder
            oEncode = New FieldEncoderAndDecoder
            If Not oEncode Is Nothing Then
                oEncode.SplitIntoFields(Contents)
                ' A template that the file no longer holds is detached the same way.
                If IsNothing(mCurrentTemplate) OrElse oEncode.Count <> mCurrentTemplate.Fields.Count Then
                    MsgBox("The number of fields in this Article is different than the number of fields in the actual template. The template will be detached from the Article.")
                    oDBase.PutAttachedTemplate(ID, "", -1, strLastError)
                    TemplateName = ""
                    mTemplateName = ""
                    mCurrentTemplate = Nothing
                End If
                ' The encoder is used only to count fields and is disposed here. The contents
                ' string itself is passed on unchanged.
                oEncode.Dispose()
                oEncode = Nothing
            End If
        End If

        ' ContentsType is set before SetText, because its setter swaps which box is visible.
        If TemplateName = "" Then
            mTemplateName = ""
            ContentsType = ContentsTypes.Normal
            ' cannot change fonts now so look for comment in errors table
            txtContents.SetText(Contents, ID)
            txtContents.Enabled = True
        Else
            ContentsType = ContentsTypes.Template
            txtTemplate.SetText(Contents, ID, mCurrentTemplate)
            txtTemplate.Enabled = True
        End If

        ' clear undo buffer
        If Not GlobalVars.goCurStyledTextEditor Is Nothing Then
            ' Clearing undo here keeps Undo from stepping back into the previously loaded
            ' article's text.
            GlobalVars.goCurStyledTextEditor.ClearUndo()
        End If

        ' Raised after the text is loaded, so listeners see the new record already in the box.
        RaiseEvent IDChanged(Me, New ContentsEventArgs(ID))

        ' update date created
        Dim strDate As String = ""
        RaiseEvent QueryDateCreated(ID, strDate)
        ' added 7/7/2003
        lblCreated.Text = "Created: " & strDate

        ' update last modifed
        RaiseEvent QueryDateModified(ID, strDate)
        lblModified.Text = "Modified: " & strDate

        SuppressDrawToolbar = False
        sbInRoutine = False
    End Sub

    ''' <summary>
    ''' Matches the parent's BackColor on every paint, so the control takes on theme changes without
    ''' its own color setting. It assigns only when the colors differ, to avoid repeated
    ''' invalidation.
    ''' </summary>
    Private Sub Contents_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        If Not (Me.Parent Is Nothing) Then
            If (Me.BackColor <> Me.Parent.BackColor) Then
                Me.BackColor = Me.Parent.BackColor
            End If
        End If
    End Sub

    Public Sub UpdateAfterThemeChange()
        ' A PaintEventArgs is built by hand so the paint handler can run directly and copy the
        ' parent's color at once, without waiting for a repaint.
        Dim evt As System.Windows.Forms.PaintEventArgs = New System.Windows.Forms.PaintEventArgs(Me.CreateGraphics(), Me.ClientRectangle)
        Contents_Paint(Me, evt)

        ' Only the plain box is told of theme changes. The template box is left as it is.
        If (mContentsType = Contents.ContentsTypes.Normal) Then
            txtContents.UpdateAfterThemeChange()
        End If

        tbContentsToolbar.UpdateAfterThemeChange()
    End Sub

    ''' <summary>
    ''' Both boxes are laid out the same way, so switching mode shows no jump. Example with dates
    ''' shown: control height 400, toolbar 25 and label 13 give Top 39 and Height
    ''' 400-(13+6+25+14)=342. With dates hidden the height is 400-39=361.
    ''' </summary>
    Private Sub Contents_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' ****************
        '     RESIZE BOTH NORMAL AND TEMPLATE TEXTBOX ALL THE TIME
        ' *****************
        If (mShowCreateEditDates = True) Then
            With txtContents
                If (.Left <> 0) Then
                    .Left = 0
                End If
                If (.Top <> tbContentsToolbar.Height + 14) Then
                    .Top = tbContentsToolbar.Height + 14
                End If
                If (.Width <> Me.Width) Then
                    .Width = Me.Width
                End If
                If (.Height <> (Me.Height - (lblCreated.Height + 6 + tbContentsToolbar.Height + 14))) Then
                    .Height = Me.Height - (lblCreated.Height + 6 + tbContentsToolbar.Height + 14)
                End If
            End With
            With txtTemplate
                If (.Left <> 0) Then
                    .Left = 0
                End If
                If (.Top <> tbContentsToolbar.Height + 14) Then
                    .Top = tbContentsToolbar.Height + 14
                End If
                If (.Width <> Me.Width) Then
                    .Width = Me.Width
                End If
                If (.Height <> (Me.Height - (lblCreated.Height + 6 + tbContentsToolbar.Height + 14))) Then
                    .Height = Me.Height - (lblCreated.Height + 6 + tbContentsToolbar.Height + 14)
                End If
            End With
        Else
            With txtContents
                If (.Left <> 0) Then
                    .Left = 0
                End If
                If (.Top <> tbContentsToolbar.Height + 14) Then
                    .Top = tbContentsToolbar.Height + 14
                End If
                If (.Width <> Me.Width) Then
                    .Width = Me.Width
                End If
                If (.Height <> (Me.Height - (tbContentsToolbar.Height + 14))) Then
                    .Height = Me.Height - (tbContentsToolbar.Height + 14)
                End If
            End With
            With txtTemplate
                If (.Left <> 0) Then
                    .Left = 0
                End If
                If (.Top <> tbContentsToolbar.Height + 14) Then
                    .Top = tbContentsToolbar.Height + 14
                End If
                If (.Width <> Me.Width) Then
                    .Width = Me.Width
                End If
                If (.Height <> (Me.Height - (tbContentsToolbar.Height + 14))) Then
                    .Height = Me.Height - (tbContentsToolbar.Height + 14)
                End If
            End With
        End If

        ' need to allow the controls to paint again since we are going to mess with them below
        System.Windows.Forms.Application.DoEvents()

        ' The labels are placed only when dates are shown. Created sits at the bottom left and
        ' Modified on the same row to the right.
        If (mShowCreateEditDates = True) Then
            ' move labels to bottom if they are not there
            If (lblCreated.Top <> Me.Height - lblCreated.Height) Then
                lblCreated.Top = Me.Height - lblCreated.Height
            End If
            If (lblModified.Top <> lblCreated.Top) Then
                lblModified.Top = lblCreated.Top
            End If
            If (lblCreated.Left <> 0) Then
                lblCreated.Left = 0
            End If

            ' check to make sure the string will fit next to created, if not, move the string more to the left
            If (lblModified.Text.Length < 29) Then ' is less than 29 chars "Modified: 2000-00-00 00:00:00"
                lblModified.Left = Me.ClientRectangle.Width - GlobalVars.MeasureStringWidth(Me.CreateGraphics, "Modified: 2000-00-00 00:00:00", lblModified.Font)
            Else
                If (lblModified.Left <> Me.ClientRectangle.Width - lblModified.Width) Then
                    lblModified.Left = Me.ClientRectangle.Width - lblModified.Width
                End If
            End If

            If (lblCreated.Visible = False) Then
                lblCreated.Visible = True
                lblModified.Visible = True
            End If
        Else
            If (lblCreated.Visible = True) Then
                lblCreated.Visible = False
                lblModified.Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Both boxes feed each of these pass-through handlers, and the original sender is kept, so the
    ''' host sees the inner box that raised the event.
    ''' </summary>
    Private Sub txtContents_ContentsChanged(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsChanged, txtTemplate.ContentsTextChanged
        RaiseEvent ContentsTextChanged(sender, e)
    End Sub

    Private Sub txtContents_ContentsClicked(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsClicked, txtTemplate.ContentsClicked
        RaiseEvent ContentsClicked(sender, e)
    End Sub

    Private Sub txtContents_ContentsDoubleClicked(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsDoubleClicked, txtTemplate.ContentsDoubleClicked
        RaiseEvent ContentsDoubleClicked(sender, e)
    End Sub

    Private Sub txtContents_GotFocus(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsGotFocus, txtTemplate.ContentsGotFocus, txtTemplate.ContentsGotFocus
        ' The toolbar and the format menu are enabled here only in Normal mode. In template mode
        ' they follow txtTemplate's EnableToolbar and DisableToolbar events at the end of the
        ' class.
        If (mContentsType = ContentsTypes.Normal) Then
            tbContentsToolbar.Enabled = True
        End If

        RaiseEvent ContentsGotFocus(sender, e)

        ' added 10/17/2000 to enable format menu when contents box gets focus
        If (mContentsType = ContentsTypes.Normal) Then
            RaiseEvent EnableFormatMenuItems(sender, New System.EventArgs())
        End If
    End Sub

    Private Sub txtContents_ContentsLostFocus(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FilerTextboxEventArgs) Handles txtContents.ContentsLostFocus, txtTemplate.ContentsLostFocus
        ' No messages are pumped here: the Edit and Format menus are set by the got-focus handlers
        ' of what takes the focus, and under Mono a pump here, inside the click that took the
        ' focus, sends that click astray (a list row not loaded, a New button left armed).

        If (mKeepFocus = False) Then
            RaiseEvent ContentsLostFocus(sender, e)
        End If

        mKeepFocus = False
    End Sub

    Private Sub txtContents_ContentsSelectionChanged(ByVal sender As Object, ByVal e As Filer_2012.TextFormatting.SelectionStatusEventArgs) Handles txtContents.ContentsSelectionChanged, txtTemplate.ContentsSelectionChanged
        With tbContentsToolbar
            ' Each style is a bit test on the FontStyle flags. For example, Style = Bold Or
            ' Underline (1 + 4 = 5) checks Bold and Underline and leaves Italic (2) and Strikeout
            ' (8) unchecked.
            Dim bBold As Boolean = (e.Style And FontStyle.Bold) > 0
            Dim bItal As Boolean = (e.Style And FontStyle.Italic) > 0
            Dim bUndr As Boolean = (e.Style And FontStyle.Underline) > 0
            Dim bStrk As Boolean = (e.Style And FontStyle.Strikeout) > 0

            .miBold.Checked = bBold
            .miItalic.Checked = bItal
            .miUnderline.Checked = bUndr
            .miStrikeOut.Checked = bStrk

            moTextFormatting.UpdateToolbarFont(e.FontName, e.FontSize, Me.tbContentsToolbar)

            ' All three alignment buttons are cleared before the Select sets one, so only the
            ' current alignment shows as checked.
            .miLeftJustify.Checked = False
            .miCenter.Checked = False
            .miRightJustify.Checked = False

            Select Case e.HorizontalAlignment
                Case HorizontalAlignment.Center
                    .miCenter.Checked = True

                Case HorizontalAlignment.Left
                    .miLeftJustify.Checked = True

                Case HorizontalAlignment.Right
                    .miRightJustify.Checked = True
            End Select

            .miBullet.Checked = e.Bullets
            .miSuperscript.Checked = e.Superscript
            .miSubscript.Checked = e.Subscript
        End With

        ' The toolbar is updated before the host is told, so host handlers see the toolbar already
        ' matching the selection.
        RaiseEvent ContentsSelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Both boxes ask for the database through this handler, so a single host handler serves all
    ''' three.
    ''' </summary>
    Private Sub txtContents_QueryDataSource(ByRef FilerDB As FilerDatabase) Handles txtContents.QueryDataSource, txtTemplate.QueryDataSource
        RaiseEvent QueryDataSource(FilerDB)
    End Sub

    Public Function SelectedText() As String
        If (mContentsType = ContentsTypes.Normal) Then
            Return (txtContents.SelectedText())
        Else
            Return (txtTemplate.Selectedtext())
        End If
    End Function

    Public Sub Copy()
        If ContentsType = ContentsTypes.Normal Then
            txtContents.Copy()
        Else
            txtTemplate.Copy()
        End If
    End Sub

    ''' <summary>
    ''' The font is applied only to the visible box, then the layout runs again because label
    ''' heights depend on the font.
    ''' </summary>
    Public Sub UpdateFont()
        Me.Font = GlobalVars.goProgramFont

        If mContentsType = ContentsTypes.Normal Then
            Me.txtContents.UpdateFont()
        Else
            Me.txtTemplate.UpdateFont()
        End If

        Contents_Resize(Me, New System.EventArgs)
    End Sub

    Public Sub SelectAll()
        If ContentsType = ContentsTypes.Normal Then
            txtContents.SelectAll()
        Else
            txtTemplate.SelectAll()
        End If
    End Sub

    Public Sub PressDelete()
        If ContentsType = ContentsTypes.Normal Then
            txtContents.PressDelete()
        Else
            txtTemplate.PressDelete()
        End If
    End Sub

    Public Function HasFocus() As Boolean
        If ContentsType = ContentsTypes.Normal Then
            Return (txtContents.HasFocus())
        Else
            Return (txtTemplate.HasFocus())
        End If
    End Function

    Public Sub Paste()
        If ContentsType = ContentsTypes.Normal Then
            txtContents.Paste()
        Else
            txtTemplate.Paste()
        End If
    End Sub

    Public Function GetText() As String
        If ContentsType = ContentsTypes.Normal Then
            Return (txtContents.GetText())
        Else
            Return (txtTemplate.GetText())
        End If
    End Function

    Public Sub Clear()
        ' Setting ContentsType shows the plain box and hides the template box. The template box's
        ' contents are left as they are, only hidden.
        ContentsType = ContentsTypes.Normal ' updates visible property
        txtContents.Clear()
        txtContents.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the toolbar's font and size lists once, when the control loads. The sizes run from 6
    ''' to 16 in steps of one, then from 18 to 26 in steps of two. The smallest entry matches the
    ''' lower limit of 6 that FontSizeChangedHandler enforces.
    ''' </summary>
    Private Sub Contents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim index As Integer
        ' Font 
        With tbContentsToolbar
            mFontList = GlobalVars.EnumFonts()

            For index = 0 To mFontList.GetUpperBound(0)
                .miFont.Items.Add(mFontList(index))
            Next

            .miFont.Enabled = False
            ' At least one font is needed. With an empty list, setting SelectedIndex to 0 throws
            ' ArgumentOutOfRangeException. Showing the first font changes no editor's text.
            moTextFormatting.IgnoreAttrChange = True
            .miFont.SelectedIndex = 0
            moTextFormatting.IgnoreAttrChange = False
            .miFont.Enabled = True

            With .miFontSize
                .Items.Add("6")
                .Items.Add("7")
                .Items.Add("8")
                .Items.Add("9")
                .Items.Add("10")
                .Items.Add("11")
                .Items.Add("12")
                .Items.Add("13")
                .Items.Add("14")
                .Items.Add("15")
                .Items.Add("16")
                .Items.Add("18")
                .Items.Add("20")
                .Items.Add("22")
                .Items.Add("24")
                .Items.Add("26")
            End With
        End With
    End Sub

    Private Sub HighlightCurrentFont()
    End Sub

    ''' <summary>
    ''' RichTextBox.SelectionFont returns Nothing when the selection mixes fonts, and SetFont checks
    ''' for that case.
    ''' </summary>
    Public Property SelectionFont() As System.Drawing.Font
        Get
            If mContentsType = Contents.ContentsTypes.Normal Then
                Return (Me.txtContents.SelectionFont)

            Else
                Return (Me.txtTemplate.SelectionFont)
            End If
        End Get
        Set(ByVal value As System.Drawing.Font)
            If mContentsType = Contents.ContentsTypes.Normal Then
                Me.txtContents.SelectionFont = value

            Else
                Me.txtTemplate.SelectionFont = value
            End If
        End Set
    End Property

    Public Property TextAlignment() As HorizontalAlignment
        Get
            If mContentsType = ContentsTypes.Normal Then
                Return txtContents.TextAlignment
            Else
                Return txtTemplate.TextAlignment
            End If
        End Get
        Set(ByVal Value As HorizontalAlignment)
            If mContentsType = ContentsTypes.Normal Then
                txtContents.TextAlignment = Value
            Else
                txtTemplate.TextAlignment = Value
            End If
        End Set
    End Property

    Public ReadOnly Property TemplateName() As String
        Get
            TemplateName = mTemplateName
        End Get
    End Property

    ''' <summary>
    ''' Exactly one box is visible after every assignment. Every mode-based routing in this class
    ''' reads the field that this setter sets.
    ''' </summary>
    Public Property ContentsType() As ContentsTypes
        Get
            Return mContentsType
        End Get
        Set(ByVal Value As ContentsTypes)
            mContentsType = Value

            If Value = ContentsTypes.Normal Then
                txtContents.Visible = True
                txtTemplate.Visible = False
            Else
                txtContents.Visible = False
                txtTemplate.Visible = True
            End If
        End Set
    End Property

    Public Property Caption() As String
        Get
            ' Always reads and writes the plain box, whatever the current mode.
            Return txtContents.Caption
        End Get
        Set(ByVal Value As String)
            txtContents.Caption = Value
        End Set
    End Property

    Public Property ArticleID() As Integer
        Get
            If ContentsType = ContentsTypes.Normal Then
                Return txtContents.ArticleID
            Else
                Return txtTemplate.ArticleID
            End If
        End Get
        Set(ByVal Value As Integer)
            ' In template mode the setter does nothing, and the ID comes only from SetText in
            ' SetContents.
            If ContentsType = ContentsTypes.Normal Then
                txtContents.ArticleID = Value
            Else
                ' we should never be doing this
            End If
        End Set
    End Property

    Public Sub ForceResize()
        ' added 7/10/2003 to always press the spacebar in the layout box
        txtTemplate.ForceResize()
    End Sub

    ''' <summary>
    ''' Returns the global current editor. It also sets mKeepFocus when one exists, so the focus
    ''' loss caused by the action that follows is not raised.
    ''' </summary>
    Private Function GetCurrentEditor() As RichTextBox
        mKeepFocus = True

        If GlobalVars.goCurStyledTextEditor Is Nothing Then
            mKeepFocus = False
        End If

        Return GlobalVars.goCurStyledTextEditor
    End Function

    ''' <summary>
    ''' Shared by the toolbar and by the font dialog while it is open. Changed is set only when the
    ''' size change reports success, and it goes through the Changed property to whichever box is
    ''' active.
    ''' </summary>
    Private Sub FontSizeChangedHandler(ByVal sender As Object, ByVal e As FontEventArgs) Handles tbContentsToolbar.FontSizeChanged, mfrmFont.FontSizeChanged
        If moTextFormatting.IgnoreAttrChange = False Then
            mCurEditor = GetCurrentEditor()

            If Not mCurEditor Is Nothing Then
                ' Sizes below 6 are ignored. The size is set in place, which under Mono raises no
                ' TextChanged, so the change is marked as the font name's is.
                If e.FontSize >= 6 AndAlso moTextFormatting.ChangeSelectionFontSize(e.FontSize, GlobalVars.goCurStyledTextEditor, Me.tbContentsToolbar) Then
                    Changed = True
                End If
            End If
        End If
    End Sub

    Private Sub FontNameChangedHandler(ByVal sender As Object, ByVal e As FontEventArgs) Handles tbContentsToolbar.FontNameChanged, mfrmFont.FontNameChanged
        If moTextFormatting.IgnoreAttrChange = False Then
            mCurEditor = GetCurrentEditor()

            If Not mCurEditor Is Nothing Then
                With Me.tbContentsToolbar.miFont
                    ' The name must appear in mFontList before any change is tried. A typed name
                    ' that is not in the enumerated list leaves the text unchanged.
                    If GlobalVars.IsValidFont(mFontList, e.FontName) AndAlso moTextFormatting.ChangeSelectionFontName(e.FontName, GlobalVars.goCurStyledTextEditor, Me.tbContentsToolbar) Then
                        If (mContentsType = ContentsTypes.Normal) Then
                            txtContents.Changed = True
                        Else
                            txtTemplate.Changed = True
                        End If
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog is declared WithEvents, so while it is open its FontNameChanged and
    ''' FontSizeChanged events reach the same handlers the toolbar uses. The field is reset
    ''' afterward, so those handlers no longer receive events from it.
    ''' </summary>
    Public Sub SetFont()
        mCurEditor = GetCurrentEditor()

        If Not mCurEditor Is Nothing Then
            Dim curFont As System.Drawing.Font = SelectionFont

            mfrmFont = New frmFont()
            ' A mixed-font selection gives no current font, and the dialog then opens with its own
            ' defaults.
            If Not curFont Is Nothing Then
                mfrmFont.InitFontAndFontSize(curFont.Name, curFont.Size)
            End If

            mfrmFont.ShowDialog(Me)
            mfrmFont.Close()
            mfrmFont = Nothing
        End If
    End Sub

    Public Sub ChangeSelectionToPlainText()
        mCurEditor = GetCurrentEditor()

        If (Not mCurEditor Is Nothing) Then
            With mCurEditor
                If (.SelectionLength > 0) Then
                    ' The selected text stays and takes the default contents font in black: under Mono
                    ' text put in its place takes the style around it, and SelectedRtf can add a line
                    ' break.
                    .SelectionFont = New System.Drawing.Font(GlobalVars.goReportOpts.ContentsOptions.FontName, GlobalVars.goReportOpts.ContentsOptions.FontSize, FontStyle.Regular)
                    .SelectionColor = Color.Black
                    Changed = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Shift+F2, pressed with neither Ctrl nor Alt, opens the selected box's text in a larger modal
    ''' editor. The host's sender must be a RichTextBox, or the DirectCast throws.
    ''' </summary>
    Private Sub txtContents_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContents.ContentsKeyDown, txtTemplate.ContentsKeyDown
        ' added 11/10/03 - enlarge contents:
        If (mShowCreateEditDates = True) Then ' if this is true we know that we are using the layout where the contents box is not taking up the entire client rect
            ' avoid displaying the bigeditor if we are using a template without a descriptor box
            If DirectCast(sender, System.Windows.Forms.RichTextBox).Height > 20 Then
                If ((e.KeyCode = Keys.F2) And (e.Shift = True) And (e.Control = False) And (e.Alt = False)) Then
                    Dim oContentsBox As RichTextBox
                    Dim oNewEditor As RichTextBox
                    e.Handled = True
                    mBigEditor = New frmBigEditor()
                    oNewEditor = mBigEditor.txtContents.txtContents.txtContents.txtContents
                    oContentsBox = DirectCast(sender, System.Windows.Forms.RichTextBox)
                    oNewEditor.Clear()
                    ' The RTF is copied through WithoutFinalPar and FixEnDashAndOther_RE_Problems
                    ' in both directions, so a round trip with no edits does not add a trailing
                    ' paragraph.
                    oNewEditor.Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.WithoutFinalPar(oContentsBox.Rtf))
                    oNewEditor.Enabled = True ' make sure it is enabled - this fixes a problem in TX - textbox is automatically disabled when assigning an rtf for some reason
                    ' While the big editor is open it becomes the global current editor, so
                    ' toolbar and shortcut formatting apply to it. The original box is restored
                    ' after the dialog closes.
                    GlobalVars.goCurStyledTextEditor = oNewEditor
                    mBigEditor.ShowDialog(frmMain)
                    ' The text is written back only when the big editor reports a change, so
                    ' cancelling or making no edit leaves the original RTF as it was.
                    If (mBigEditor.Text_Changed = True) Then
                        oContentsBox.Clear()
                        oContentsBox.Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.WithoutFinalPar(oNewEditor.Rtf))
                    End If
                    GlobalVars.goCurStyledTextEditor = oContentsBox
                    mBigEditor.Close()
                    mBigEditor = Nothing
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The choice is made by the plain box's own ContentsType rather than by mContentsType.
    ''' Anything other than Normal there returns the template editor.
    ''' </summary>
    Public Function Editor() As System.Windows.Forms.RichTextBox
        If (txtContents.ContentsType = Contents_Normal.ContentsTypes.Normal) Then
            Return (txtContents.Editor)
        End If

        Return (txtTemplate.Editor)
    End Function

    Private Sub tbContentsToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbContentsToolbar.ButtonClick
        Dim buttonKey As String

        mCurEditor = GetCurrentEditor()
        ' The button's Name selects the action. A name not listed in the Select does nothing, and
        ' a sender that is not a ToolStripButton throws at this cast.
        buttonKey = DirectCast(sender, System.Windows.Forms.ToolStripButton).Name

        Select Case buttonKey
            Case "miBold"
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Bold, mCurEditor)

            Case "miItalic"
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Italic, mCurEditor)

            Case "miStrikeOut"
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Strikeout, mCurEditor)

            Case "miUnderline"
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Underline, mCurEditor)

            Case "miBullet"
                txtContents.Changed = moTextFormatting.ToggleBullet(mCurEditor)

            Case "miCenter"
                txtContents.Changed = moTextFormatting.CenterJustify(mCurEditor)

            Case "miFontLarger"
                txtContents.Changed = moTextFormatting.FontLarger(mCurEditor, Me.tbContentsToolbar)

            Case "miFontSmaller"
                txtContents.Changed = moTextFormatting.FontSmaller(mCurEditor, Me.tbContentsToolbar)

            Case "miLeftJustify"
                txtContents.Changed = moTextFormatting.LeftJustify(mCurEditor)

            Case "miParagraph"
                txtContents.Changed = moTextFormatting.PargraphIndent(mCurEditor, Me)

            Case "miRightJustify"
                txtContents.Changed = moTextFormatting.RightJustify(mCurEditor)

            Case "miSubscript"
                txtContents.Changed = moTextFormatting.ToggleSubscript(mCurEditor)

            Case "miSuperscript"
                txtContents.Changed = moTextFormatting.ToggleSuperscript(mCurEditor)

            Case "miFontColor"
                txtContents.Changed = moTextFormatting.FontColor(mCurEditor, Me)

            Case "miIncreaseIndent"
                txtContents.Changed = moTextFormatting.IncreaseIndent(mCurEditor)

            Case "miDecreaseIndent"
                txtContents.Changed = moTextFormatting.DecreaseIndent(mCurEditor)
        End Select
    End Sub

    ''' <summary>
    ''' Selection changes reported by the formatting helper go straight to the host without updating
    ''' the toolbar, unlike the handler for the boxes' own selection changes.
    ''' </summary>
    Private Sub moTextFormatting_SelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs) Handles moTextFormatting.SelectionChanged
        RaiseEvent ContentsSelectionChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Keyboard format shortcuts from either box map to the same TextFormatting calls as the
    ''' toolbar buttons. The font name and font color commands are not acted on here.
    ''' </summary>
    Private Sub txtContents_FormatShortcutPressed(ByVal sender As Object, ByVal e As Filer_2012.ContentsBox.FormatShortcutPressedEventArgs) Handles txtContents.FormatShortcutPressed, txtTemplate.FormatShortcutPressed
        mCurEditor = GetCurrentEditor()

        Select Case e.Command
            Case ContentsBox.FormatCommand.Bold
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Bold, mCurEditor)

            Case ContentsBox.FormatCommand.Italic
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Italic, mCurEditor)

            Case ContentsBox.FormatCommand.Underline
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Underline, mCurEditor)

            Case ContentsBox.FormatCommand.Strikeout
                txtContents.Changed = moTextFormatting.ToggleFontStyle(FontStyle.Strikeout, mCurEditor)

            Case ContentsBox.FormatCommand.Superscript
                txtContents.Changed = moTextFormatting.ToggleSuperscript(mCurEditor)

            Case ContentsBox.FormatCommand.Subscript
                txtContents.Changed = moTextFormatting.ToggleSubscript(mCurEditor)

            Case ContentsBox.FormatCommand.FontNameChange
                ' this case is handled in the toolbar item handler

            Case ContentsBox.FormatCommand.FontColorChange

            Case ContentsBox.FormatCommand.ParagraphProperties
                txtContents.Changed = moTextFormatting.PargraphIndent(mCurEditor, Me)

            Case ContentsBox.FormatCommand.ToggleBullets
                txtContents.Changed = moTextFormatting.ToggleBullet(mCurEditor)

            ' ClearAll has an empty body. Visual Basic Case blocks do not fall through, so it does
            ' nothing and does not run FontLarger.
            Case ContentsBox.FormatCommand.ClearAll
            Case ContentsBox.FormatCommand.FontLarger
                txtContents.Changed = moTextFormatting.FontLarger(mCurEditor, tbContentsToolbar)

            Case ContentsBox.FormatCommand.FontSmaller
                txtContents.Changed = moTextFormatting.FontSmaller(mCurEditor, tbContentsToolbar)

            Case ContentsBox.FormatCommand.LeftAlignParagraph
                txtContents.Changed = moTextFormatting.LeftJustify(mCurEditor)

            Case ContentsBox.FormatCommand.CenterAlignParagraph
                txtContents.Changed = moTextFormatting.CenterJustify(mCurEditor)

            Case ContentsBox.FormatCommand.RightAlignParagraph
                txtContents.Changed = moTextFormatting.RightJustify(mCurEditor)
        End Select
    End Sub

    ''' <summary>
    ''' Raised by the template box when a field that allows formatting takes focus. This is the only
    ''' path that enables the toolbar in template mode.
    ''' </summary>
    Private Sub txtTemplate_EnableToolbar(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemplate.EnableToolbar
        tbContentsToolbar.Enabled = True
        RaiseEvent EnableFormatMenuItems(sender, e)
    End Sub

    ''' <summary>
    ''' Disables both the toolbar and, through the host, the format menu, so neither can format a
    ''' field that does not allow it.
    ''' </summary>
    Private Sub txtTemplate_DisableToolbar(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemplate.DisableToolbar
        tbContentsToolbar.Enabled = False
        RaiseEvent DisableFormatMenuItems(sender, e)
    End Sub
End Class
