' Shows a note built from a template as a scrolling stack of caption labels, each above its own
' ContentsBox editor, all inside pnlContainer. SetText splits the note text into fields with mFed
' and builds one label and one editor per field. It routes every editor's events through private
' handlers, which re-raise them as this control's own events. Focus changes set
' mCurrentEditorIndex and the shared goCurEditor and goCurStyledTextEditor, and the wrapper
' members at the end act on that editor. GetText copies each editor back into mFed and joins the
' fields, and scrolling moves pnlContainer up by the scrollbar value.
Option Strict On
Public Class Contents_Template
   Inherits System.Windows.Forms.UserControl
   ''' <summary>
   ''' Events forwarded from the field editors keep the editor as sender, so handlers see which
   ''' field raised them; EnableToolbar and DisableToolbar are raised with this control as sender.
   ''' </summary>
   Public Event FormatShortcutPressed(ByVal sender As Object, ByVal e As ContentsBox.FormatShortcutPressedEventArgs)
   Public Event ContentsGotFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
   Public Event ContentsLostFocus(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
   Public Event ContentsTextChanged(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
   Public Event ContentsClicked(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
   Public Event ContentsDoubleClicked(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
   Public Event ContentsSelectionChanged(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs)
   Public Event FontSizeSmaller(ByVal sender As Object, ByVal e As EventArgs)
   Public Event FontSizeLarger(ByVal sender As Object, ByVal e As EventArgs)
   Public Event ContentsKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
   ''' <summary>
   ''' ByRef so that a handler of the forwarded event can hand a database back to the editor that
   ''' asked for it.
   ''' </summary>
   Public Event QueryDataSource(ByRef FilerDB As FilerDatabase)
   Public Event EnableToolbar(ByVal sender As Object, ByVal e As EventArgs)
   Public Event DisableToolbar(ByVal sender As Object, ByVal e As EventArgs)

   ''' <summary>
   ''' Pairs one caption with one editor; entry i lines up with mFed.Item(i) and
   ''' mTemplate.Fields.Item(i).
   ''' </summary>
   Private Class TplField
      Public Caption As Label
      Public Editor As ContentsBox
   End Class
#Region " Private Member Variables "
   Private mFed As New FieldEncoderAndDecoder
   ''' <summary>
   ''' Nothing until SetText first runs and again while Clear rebuilds; most wrapper members index
   ''' it without checking.
   ''' </summary>
   Private mFields() As TplField
   Private mArticleID As Integer = 0
   Private mHasFocus As Boolean = False
   ''' <summary>
   ''' Index of the editor that last got focus; every wrapper member acts on this editor, and
   ''' SetText resets it to 0.
   ''' </summary>
   Private mCurrentEditorIndex As Integer = 0
   Private mTemplate As Templates.Template
#End Region

   ''' <summary>
   ''' Lays the fields out from the panel's top downward. With a caption height of 13 and an editor
   ''' height of 20, the caption sits at 0, the editor at 15 (13 + 2) and the next caption at 39 (0
   ''' + 20 + 13 + 6). Parent must be a Contents, because the cast is unchecked.
   ''' </summary>
   Private Sub UpdateTopLeftWidthHeight()
      Dim lngTop As Integer = 0
      CType(Me.Parent, Contents).SuppressDrawToolbar = True
      scrScroll.Enabled = False
      ' Value 0 moves the panel back to top 0 through scrScroll_ValueChanged before fields are
      ' placed.
      scrScroll.Value = 0
      scrScroll.Enabled = True
      ' Sets the panel width from the current client width first, so the editor widths set in the
      ' loop use it.
      TemplateContents_Resize(Me, New EventArgs)
      Dim i As Integer
      For i = 0 To mFields.GetUpperBound(0)
         Dim fld As TplField
         fld = mFields(i)
         With fld.Caption
            .Top = lngTop
            .Left = 0
            .Font = goLabelFont
         End With
         fld.Editor.Top = lngTop + fld.Caption.Height + 2
         fld.Editor.Left = 0
         If mTemplate.Fields.Item(i).MultiLine Then
            fld.Editor.MultiLine = True
         Else
            fld.Editor.MultiLine = False
         End If
         ' Assigned only when different, so an editor whose height already fits is not resized
         ' again.
         If fld.Editor.Height <> fld.Editor.QueryHeight Then
            fld.Editor.Height = fld.Editor.QueryHeight
         End If
         lngTop = lngTop + fld.Editor.Height + fld.Caption.Height + 6
         fld.Editor.Width = pnlContainer.Width - 12
         fld.Editor.Visible = True
      Next
      ' Panel height is the last field's bottom plus 3; changing it raises pnlContainer_Resize,
      ' which sizes the editors again.
      If pnlContainer.Height <> lngTop + 3 Then
         pnlContainer.Height = lngTop + 3
      End If
      ' Second pass recomputes the scroll range now that the panel height is final.
      TemplateContents_Resize(Me, New EventArgs)
      CType(Me.Parent, Contents).SuppressDrawToolbar = False
   End Sub

   ''' <summary>
   ''' UpdateFont itself calls UpdateTopLeftWidthHeight, so the layout runs twice here, with a
   ''' resize between the two passes.
   ''' </summary>
   Public Sub RedrawAfterFontChanged()
      UpdateFont()
      TemplateContents_Resize(Me, New EventArgs)
      UpdateTopLeftWidthHeight()
   End Sub
   Public Sub ForceResize()
      UpdateTopLeftWidthHeight()
   End Sub

   ''' <summary>
   ''' Fits the panel beside the scrollbar and sets the range. If the panel is 500 high and the
   ''' control 300, LargeChange is 200, Maximum 400 and Value is capped at 200. Panel top then goes
   ''' to -200, which shows the bottom of the panel.
   ''' </summary>
   Private Sub TemplateContents_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
      pnlContainer.SetBounds(0, 0, Me.ClientSize.Width - scrScroll.Width, pnlContainer.Height)
      If pnlContainer.Width <> Me.ClientSize.Width - scrScroll.Width Then
         pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width
      End If
      Dim prevVal As Integer = scrScroll.Value
      ' 150 is the default; it is kept only when the content fits, where Maximum also becomes 150.
      scrScroll.LargeChange = 150
      If Me.Height <= pnlContainer.Height Then
         scrScroll.LargeChange = pnlContainer.Height - Me.Height
         scrScroll.Maximum = (pnlContainer.Height - Me.Height) + scrScroll.LargeChange
         If scrScroll.Value > pnlContainer.Height - Me.Height Then
            scrScroll.Value = pnlContainer.Height - Me.Height
         End If
         ' Called directly so the panel top is reapplied even when Value did not change.
         scrScroll_ValueChanged(scrScroll, e)
         scrScroll.Enabled = True
      Else
         ' Everything fits: the panel is pinned to the top and the scrollbar is disabled.
         scrScroll.Value = 0
         scrScroll.Maximum = scrScroll.LargeChange
         scrScroll_ValueChanged(scrScroll, e)
         scrScroll.Enabled = False
      End If
   End Sub
   ''' <summary>
   ''' Rebuilds the control for a new note. A note counts as new when its RTF is empty or when its
   ''' joined fields match those of an empty note for this template. New notes get each field's
   ''' default value in the report or program font, and others load their stored field RTF. The ID
   ''' is handed to every editor.
   ''' </summary>
   Public Sub SetText(ByVal Text As String, ByVal ID As Integer, ByVal Template As Templates.Template)
      If Me.Parent IsNot Nothing Then
         ' UpdateTopLeftWidthHeight, called near the end, turns this flag back off.
         CType(Me.Parent, Contents).SuppressDrawToolbar = True
      End If
      Dim fNewNote As Boolean = False
      mTemplate = Template
      ' Disposes the previous labels and editors before the new ones are built.
      Clear()
      mFed.Clear()
      mArticleID = ID
      If RTFIsEmpty(Text) Then
         fNewNote = True
      End If
      ' The split decides mFed.Count and so the number of fields built. Captions and field flags
      ' come from Template.Fields at the same index, so the template needs at least that many
      ' fields.
      mFed.SplitIntoFields(Text)
      ' Empty contents come here converted into the template's fields, every one of them empty
      ' (Contents.SetContents and frmMain.AttachTemplate convert them): a new note as well.
      If mFed.JoinFields() = New FieldEncoderAndDecoder(Template, "").JoinFields() Then fNewNote = True
      ReDim mFields(mFed.Count - 1)
      'Starting at Top of pnlContainer, going down
      'Create a Label for each field, with text
      'being same as in template.
      Dim i As Integer
      For i = 0 To mFed.Count - 1
         'Create each of the fields
         mFields(i) = New TplField
         mFields(i).Caption = New Label()
         With mFields(i).Caption
            .AutoSize = True
            .Parent = pnlContainer
            .Text = Template.Fields.Item(i).Name
            If i = 0 Then
               ' Sized from the first caption once AutoSize has measured it: with a height of 13,
               ' one small step is 32 pixels.
               scrScroll.SmallChange = (.Height * 2) + 6
               scrScroll.LargeChange = 150
            End If
         End With
         mFields(i).Editor = New ContentsBox(False, mTemplate.Fields.Item(i).MultiLine)
         With mFields(i).Editor
            Try
               ' Follows the shared setting for whether tabs stay inside the field; any failure to
               ' set it is ignored.
               .RTFEditor.AcceptsTab = iMultilineFieldsCaptureTabs
            Catch ex As Exception

            End Try
            If mTemplate.Fields.Item(i).AllowStyledText Then
               .ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF
            Else
               .ContentsBoxType = ContentsBox.ContentsBoxTypes.PlainText
            End If
            ' All editors share the same handlers, so events from any field arrive here with the
            ' editor as sender.
            AddHandler .SelectionChanged, AddressOf SelectionChangedHandler
            AddHandler .ContentsGotFocus, AddressOf ContentsGotFocusHandler
            AddHandler .ContentsLostFocus, AddressOf ContentsLostFocusHandler
            AddHandler .ContentsClicked, AddressOf ContentsClickedHandler
            AddHandler .ContentsDoubleClicked, AddressOf ContentsDoubleClickedHandler
            AddHandler .ContentsTextChanged, AddressOf ContentsTextChangedHandler
            AddHandler .QueryDataSource, AddressOf QueryDataSourceHandler
            ' Both wheel events go to the one handler that scrolls the whole panel.
            AddHandler .MouseWheel, AddressOf MouseWheelHandler
            AddHandler .MouseWheelMoved, AddressOf MouseWheelHandler
            AddHandler .FontSizeLarger, AddressOf FontSizeLargerHandler
            AddHandler .FontSizeSmaller, AddressOf FontSizeSmallerHandler
            AddHandler .ContentsKeyDown, AddressOf ContentsKeyDownHandler
            AddHandler .FormatShortcutPressed, AddressOf FormatShortcutPressedHandler
            ' Automatic drag and drop is on only for styled-text fields.
            If .ContentsBoxType = ContentsBox.ContentsBoxTypes.PlainText Then
               .txtContents.EnableAutoDragDrop = False
            Else
               .txtContents.EnableAutoDragDrop = True
            End If
            .Parent = pnlContainer
            Dim boolPlainText As Boolean = False
            If .ContentsBoxType = ContentsBox.ContentsBoxTypes.PlainText Then
               boolPlainText = True
            End If
            If fNewNote Then
               ' Defaults are converted to RTF; the whole text then gets the chosen font and the
               ' caret returns to the start.
               .SetText(RTF_Subs.MakeRTF(mTemplate.Fields.Item(i).DefaultValue), ID, mFed.Item(i).FieldName, boolPlainText)
               .SelectAll()
               If (iUseReportOptionsFont) Then
                  .SelectionFont = New Font(goReportOpts.ContentsOptions.FontName, goReportOpts.ContentsOptions.FontSize)
               Else
                  .SelectionFont = goProgramFont
               End If
               .SelectionStart = 0
               .SelectionLength = 0
            Else
               ' Existing notes keep each field's stored RTF unchanged.
               .SetText(CStr(mFed.Item(i).RTF), ID, mFed.Item(i).FieldName, boolPlainText)
            End If
         End With
      Next
      UpdateTopLeftWidthHeight()
      mCurrentEditorIndex = 0
      ' The styled-editor global is assigned only when the first field allows styled text;
      ' otherwise it keeps whatever it held before.
      If mTemplate.Fields.Item(mCurrentEditorIndex).AllowStyledText Then
         goCurStyledTextEditor = CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting)
      End If
      goCurEditor = mFields(mCurrentEditorIndex).Editor.txtContents
      TemplateContents_Resize(Me, New EventArgs)
   End Sub
   Public Sub UpdateFont()
      UpdateTopLeftWidthHeight()
   End Sub
   Private Sub ContentsKeyDownHandler(ByVal sender As Object, ByVal e As KeyEventArgs)
      RaiseEvent ContentsKeyDown(sender, e)
   End Sub
   Private Sub FontSizeSmallerHandler(ByVal sender As Object, ByVal e As EventArgs)
      RaiseEvent FontSizeSmaller(sender, e)
   End Sub
   Private Sub FontSizeLargerHandler(ByVal sender As Object, ByVal e As EventArgs)
      RaiseEvent FontSizeLarger(sender, e)
   End Sub
   Private Sub SelectionChangedHandler(ByVal sender As Object, ByVal e As TextFormatting.SelectionStatusEventArgs)
      RaiseEvent ContentsSelectionChanged(sender, e)
   End Sub
   ''' <summary>
   ''' Finds the focused field by name, and the first match wins. If no name matches, the current
   ''' index is left unchanged. Both globals are cleared first, so goCurStyledTextEditor stays
   ''' Nothing for a plain-text field, and the toolbar is enabled or disabled to match the field.
   ''' </summary>
   Private Sub ContentsGotFocusHandler(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
      mHasFocus = True
      Dim i As Integer
      For i = 0 To mFields.GetUpperBound(0)
         If mFed.Item(i).FieldName = e.FieldName Then
            mCurrentEditorIndex = i
            Exit For
         End If
      Next
      goCurEditor = Nothing
      goCurStyledTextEditor = Nothing
      If mTemplate.Fields.Item(mCurrentEditorIndex).AllowStyledText Then
         goCurStyledTextEditor = CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting)
         RaiseEvent EnableToolbar(Me, New EventArgs)
      Else
         RaiseEvent DisableToolbar(Me, New EventArgs)
      End If
      goCurEditor = mFields(mCurrentEditorIndex).Editor.txtContents
      RaiseEvent ContentsGotFocus(sender, e)
   End Sub
   Private Sub ContentsLostFocusHandler(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
      ' Only the focus flag is cleared; mCurrentEditorIndex still points at the last field, so
      ' wrappers keep acting on it.
      mHasFocus = False
      RaiseEvent ContentsLostFocus(sender, e)
   End Sub
   Private Sub ContentsTextChangedHandler(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
      RaiseEvent ContentsTextChanged(sender, e)
   End Sub
   Private Sub ContentsClickedHandler(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
      RaiseEvent ContentsClicked(sender, e)
   End Sub
   Private Sub ContentsDoubleClickedHandler(ByVal sender As Object, ByVal e As ContentsBox.FilerTextboxEventArgs)
      RaiseEvent ContentsDoubleClicked(sender, e)
   End Sub
   Private Sub QueryDataSourceHandler(ByRef FilerDB As FilerDatabase)
      RaiseEvent QueryDataSource(FilerDB)
   End Sub
   Private Sub FormatShortcutPressedHandler(ByVal sender As Object, ByVal e As ContentsBox.FormatShortcutPressedEventArgs)
      RaiseEvent FormatShortcutPressed(sender, e)
   End Sub

   ''' <summary>
   ''' Every editor is copied back into mFed: under Mono a change of format raises no TextChanged,
   ''' so an editor's Changed flag misses it. Returns "" when no fields are loaded.
   ''' </summary>
   Public Function GetText() As String
      'Save individual sections
      If Not IsNothing(mFields) Then
         Dim i As Integer
         For i = 0 To mFields.GetUpperBound(0)
            ' Copies by index, which works because SetText builds mFields and mFed from the same
            ' split.
            mFed.Item(i).RTF = mFields(i).Editor.GetText
         Next
         Return mFed.JoinFields()
      Else
         Return ""
      End If

   End Function
   Public Property ArticleID() As Integer
      Get
         Return mArticleID
      End Get
      Set(ByVal Value As Integer)
         mArticleID = Value
      End Set
   End Property

   ''' <summary>
   ''' Puts the panel at the top left and the scrollbar against the right edge at value 0.
   ''' </summary>
   Private Sub TemplateContents_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      pnlContainer.Top = 0
      pnlContainer.Left = 0
      pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width
      scrScroll.Value = 0
      scrScroll.Minimum = 0
      scrScroll.Left = Me.ClientSize.Width - scrScroll.Width
   End Sub
   ''' <summary>
   ''' For an RTF field whose client width differs from the editor's own width, it returns without
   ''' scrolling. Otherwise it turns the wheel delta into lines and then pixels. One notch (delta
   ''' 120) with 3 lines per notch, and a 14-pixel line, gives 3 × 14 / 2 = 21 pixels. Wheel-up
   ''' delta is positive and lowers Value toward the top.
   ''' </summary>
   Private Sub MouseWheelHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
      Dim lngScrollY As Integer
      If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
         Dim rc As Rectangle = CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting).ClientRectangle
         If rc.Width <> mFields(mCurrentEditorIndex).Editor.txtContents.Width Then
            Exit Sub
         End If
      End If

      With scrScroll
         Dim lngScrollLines As Integer = CInt(((e.Delta) * SystemInformation.MouseWheelScrollLines / 120))
         lngScrollY = 0
         Using g As Graphics = Me.CreateGraphics
            lngScrollY = CInt((lngScrollLines * MeasureStringHeight(g, " ", Me.Font) / 2))
         End Using
         If lngScrollY <> 0 Then
            Dim ex As Exception
            Try
               ' Clamps so Value stays between Minimum and Maximum - LargeChange, the bottom limit
               ' set by the resize handler.
               If .Value - lngScrollY > .Maximum - .LargeChange Then
                  scrScroll.Value = .Maximum - .LargeChange
               ElseIf (.Value - lngScrollY) < .Minimum Then
                  scrScroll.Value = .Minimum
               Else
                  scrScroll.Value -= lngScrollY
               End If
            Catch ex
               ' If setting Value throws, it is forced back to 0 or Maximum only when the step
               ' would have left that range.
               If (scrScroll.Value - lngScrollY) < 0 Then
                  scrScroll.Value = 0
               End If
               If (scrScroll.Value - lngScrollY) > scrScroll.Maximum Then
                  scrScroll.Value = scrScroll.Maximum
               End If
            End Try
         End If
      End With
   End Sub
   ''' <summary>
   ''' Value 200 places the panel at -200, so content moves up as Value grows.
   ''' </summary>
   Private Sub scrScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrScroll.ValueChanged
      'Set top of pnlContainer
      pnlContainer.Top = -scrScroll.Value

   End Sub

   ''' <summary>
   ''' Keeps each editor 12 pixels narrower than the panel and takes its height from QueryHeight,
   ''' whether or not the field is multiline.
   ''' </summary>
   Private Sub pnlContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.Resize
      If Not IsNothing(mFields) Then
         'Now adjust width of all the editors
         Dim i As Integer
         For i = 0 To mFields.GetUpperBound(0)
            With mFields(i)
               .Editor.Width = pnlContainer.Width - 12
               If mTemplate.Fields.Item(i).MultiLine Then
                  .Editor.Height = .Editor.QueryHeight
               Else
                  .Editor.Height = .Editor.QueryHeight
               End If
            End With
         Next
      End If
   End Sub
   ''' <summary>
   ''' Disposes every label and editor while the control is hidden, then drops the array so SetText
   ''' can rebuild it.
   ''' </summary>
   Private Sub Clear()
      Me.Visible = False
      'Clear out the current fields/editors.
      If Not IsNothing(mFields) Then
         Dim i As Integer
         For i = 0 To mFields.GetUpperBound(0)
            mFields(i).Editor.Dispose()
            mFields(i).Caption.Dispose()
            mFields(i).Editor = Nothing
            mFields(i).Caption = Nothing
         Next
      End If
      mFields = Nothing
      Me.Visible = True
   End Sub
   ''' <summary>
   ''' True when any editor reports a change; the setter changes only the current editor's flag.
   ''' Reading it needs SetText to have run, since UBound of Nothing throws.
   ''' </summary>
   Public Property Changed() As Boolean
      Get
         Dim i As Integer
         For i = 0 To UBound(mFields)
            If mFields(i).Editor.Changed Then
               Return True
            End If
         Next
         Return False
      End Get
      Set(ByVal Value As Boolean)
         mFields(mCurrentEditorIndex).Editor.Changed = Value
      End Set
   End Property

#Region " ContentsBox-type Property/Method wrappers "
   ''' <summary>
   ''' Each wrapper forwards to the current editor. Apart from CanRedo, CanUndo and the LeftIndent
   ''' and HangingIndent setters, they expect fields to be loaded.
   ''' </summary>
   Public Function Editor() As RichTextBox
      Return mFields(mCurrentEditorIndex).Editor.Editor
   End Function
   Public Function HasFocus() As Boolean
      Return mHasFocus
   End Function
   Public Sub Paste()
      mFields(mCurrentEditorIndex).Editor.Paste()
   End Sub
   Public Sub Copy()
      mFields(mCurrentEditorIndex).Editor.Copy()
   End Sub
   Function Selectedtext() As String
      Return mFields(mCurrentEditorIndex).Editor.SelectedText
   End Function
   Public Sub PressDelete()
      mFields(mCurrentEditorIndex).Editor.PressDelete()
   End Sub
   Public Property SelectionBullet() As Boolean
      Get
         Return mFields(mCurrentEditorIndex).Editor.SelectionBullet
      End Get
      Set(ByVal Value As Boolean)
         mFields(mCurrentEditorIndex).Editor.SelectionBullet = Value
      End Set
   End Property
   Public Property TextAlignment() As HorizontalAlignment
      Get
         Return mFields(mCurrentEditorIndex).Editor.SelectionAlignment
      End Get
      Set(ByVal Value As HorizontalAlignment)
         mFields(mCurrentEditorIndex).Editor.SelectionAlignment = Value
      End Set
   End Property
   Public Sub SelectAll()
      mFields(mCurrentEditorIndex).Editor.SelectAll()
   End Sub
   Public Function CanRedo() As Boolean
      If Not IsNothing(mFields) Then
         If Not IsNothing(mFields(mCurrentEditorIndex)) Then
            ' Casts every field's text box to TextBoxWithFormatting, plain-text fields included.
            Return CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting).CanRedo
         End If
      End If
      Return False
   End Function
   Public Function CanUndo() As Boolean
      If Not IsNothing(mFields) Then
         If Not IsNothing(mFields(mCurrentEditorIndex)) Then
            Return CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting).CanUndo
         End If
      End If
      Return False
   End Function
   Public Sub Undo()
      CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting).Undo()
      mFields(mCurrentEditorIndex).Editor.txtContents.Invalidate() ' Mono's Undo does not repaint the box
   End Sub
   Public Sub Redo()
      CType(mFields(mCurrentEditorIndex).Editor.txtContents, TextBoxWithFormatting).Redo()
      mFields(mCurrentEditorIndex).Editor.txtContents.Invalidate() ' Mono's Redo does not repaint the box
   End Sub
   Public Property SelectionFont() As Font
      Get
         Return mFields(mCurrentEditorIndex).Editor.SelectionFont
      End Get
      Set(ByVal Value As Font)
         mFields(mCurrentEditorIndex).Editor.SelectionFont = Value
      End Set
   End Property
   ''' <summary>
   ''' Gives 0 for plain-text fields or on any exception; the setter does nothing for plain-text
   ''' fields or when no fields are loaded, and ignores errors.
   ''' </summary>
   Public Property LeftIndent() As Integer
      Get
         Try
            If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
               Return mFields(mCurrentEditorIndex).Editor.LeftIndent
            Else
               Return 0
            End If
         Catch ex As Exception
            Return 0
         End Try
      End Get
      Set(ByVal Value As Integer)
         Try
            If Not mFields Is Nothing Then
               If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
                  mFields(mCurrentEditorIndex).Editor.LeftIndent = Value
               End If
            End If
         Catch ex As Exception

         End Try
      End Set
   End Property
   ''' <summary>
   ''' Unlike LeftIndent, the field-type check sits outside the Try, so only errors from the
   ''' editor's own RightIndent become 0.
   ''' </summary>
   Public Property RightIndent() As Integer
      Get
         If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
            Try
               Return mFields(mCurrentEditorIndex).Editor.RightIndent
            Catch ex As Exception
               Return 0
            End Try
         Else
            Return 0
         End If
      End Get
      Set(ByVal Value As Integer)
         If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
            Try
               mFields(mCurrentEditorIndex).Editor.RightIndent = Value
            Catch ex As Exception

            End Try
         End If
      End Set
   End Property
   ''' <summary>
   ''' Same rules as LeftIndent: 0 for plain text or on error, and the setter ignores plain-text
   ''' fields and a missing field array.
   ''' </summary>
   Public Property HangingIndent() As Integer
      Get
         Try
            If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
               Return mFields(mCurrentEditorIndex).Editor.HangingIndent
            Else
               Return 0
            End If
         Catch ex As Exception
            Return 0
         End Try
      End Get
      Set(ByVal Value As Integer)
         Try
            If Not mFields Is Nothing Then
               If mFields(mCurrentEditorIndex).Editor.ContentsBoxType = ContentsBox.ContentsBoxTypes.RTF Then
                  mFields(mCurrentEditorIndex).Editor.HangingIndent = Value
               End If
            End If
         Catch ex As Exception

         End Try
      End Set
   End Property
#End Region

End Class
