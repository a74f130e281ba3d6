' Applies font, style, paragraph and colour changes to the selection of a RichTextBox the caller
' passes in, and reports the resulting selection state through SelectionChanged. The font name,
' size and style methods walk the selection one character at a time and build each character's new
' font from its current one. They pass each font to SetFontRun, which groups neighbouring
' characters with equal fonts into one assignment, so every such loop has to end with a call
' passing Nothing to write the last run. The run fields persist between calls. IgnoreAttrChange is
' set while the font methods and the toolbar update run. Superscript and subscript are toggled by
' rewriting the selection's RTF.
Option Explicit On 


Public Class TextFormatting

    ''' <summary>
    ''' Raised only where a method finishes with a single SelectionFont: ToggleBullet, the three
    ''' justify methods, ClearAll and the two script toggles; the font name, size and style methods
    ''' never raise it.
    ''' </summary>
    Public Event SelectionChanged(ByVal sender As Object, ByVal e As SelectionStatusEventArgs)
    ''' <summary>
    ''' Declared WithEvents so that ParagraphPropertiesChanged receives the dialog's
    ''' ParagraphPropertyChanged event; PargraphIndent replaces it with a new form on each call.
    ''' </summary>
    Private WithEvents mfrmParagraphProps As frmParagraphAttrs
    ''' <summary>
    ''' Public flag that is True while the font methods and UpdateToolbarFont run; UpdateToolbarFont
    ''' clears it on return, so inside ChangeSelectionFontName and ChangeSelectionFontSize it is
    ''' already False after the toolbar update.
    ''' </summary>
    Public IgnoreAttrChange As Boolean = False
    ''' <summary>
    ''' Pending run for SetFontRun: mRunStart is its first character index, mRunEnd is one past its
    ''' last, and mRunFont is its font, where Nothing means nothing waits to be written.
    ''' </summary>
    Private mRunStart As Integer
    Private mRunEnd As Integer
    Private mRunFont As Font

    ''' <summary>
    ''' Gives the character at Index its new font, a run of equal fonts at a time: Mono writes a
    ''' font set on each character alone as one-character runs, and its RTF reader drops the style
    ''' of such a run. A call with Nothing sets the last run.
    ''' </summary>
    Private Sub SetFontRun(ByVal Rtb As RichTextBox, ByVal Index As Integer, ByVal NewFont As Font)
        ' Mono's font setter also restyles the next line's first character when the selection
        ' crosses a line break, and a line break holds no font there, so it ends a run unset.
        If Rtb.SelectedText = vbLf Then NewFont = Nothing
        ' A pending run is written when the new index does not follow it directly or when the font
        ' differs by value. Example: indices 5, 6 and 7 with equal fonts only move mRunEnd to 8;
        ' index 8 with a larger size writes 5..7 (length 3) and starts a new run at 8.
        If Index <> mRunEnd Or Not Object.Equals(NewFont, mRunFont) Then
            ' A run with no font comes from a line break, a skipped character or the cleared state
            ' after the last flush, and is dropped without writing.
            If Not mRunFont Is Nothing Then
                ' Writing moves the selection, so callers select each character themselves before
                ' calling and restore their own selection afterwards.
                Rtb.SelectionStart = mRunStart
                Rtb.SelectionLength = mRunEnd - mRunStart
                Rtb.SelectionFont = mRunFont
            End If
            mRunStart = Index
            mRunFont = NewFont
        End If
        ' Advanced on every call. If a caller skips a character whose SelectionFont is Nothing,
        ' the next index no longer equals mRunEnd, which forces a flush.
        mRunEnd = Index + 1
    End Sub

    ''' <summary>
    ''' Brings the toolbar's name and size comboboxes in line with the given font. Each combobox is
    ''' changed only when its text differs and is disabled while it is changed.
    ''' </summary>
    Public Sub UpdateToolbarFont(ByVal FontName As String, ByVal FontSize As Single, ByVal Toolbar As ContentsToolbar)
        Dim lsSize As String
        Dim i As Integer
        Dim lfSize As Single
        Dim liIndex As Integer

        ' FontSize.ToString and CSng follow the current culture, so the size items must be written
        ' in the same format to match.
        lsSize = FontSize.ToString

        IgnoreAttrChange = True

        ' ----- Set the font name combobox
        With Toolbar.miFont
            ' Names are compared case-insensitively. A name missing from Toolbar.FontList leaves
            ' SelectedIndex as it was.
            FontName = FontName.ToLower

            If .Text.ToLower <> FontName Then
                .Enabled = False
                ' SelectedIndex is taken from the position in Toolbar.FontList, so this relies on
                ' the list and the combobox items being in the same order.
                For i = 0 To Toolbar.FontList.GetUpperBound(0)
                    If FontName = Toolbar.FontList(i).ToLower Then
                        .SelectedIndex = i
                        Exit For
                    End If
                Next
                .Enabled = True
            End If
        End With

        ' ----- Set the font size combobox
        With Toolbar.miFontSize
            ' Text that is not numeric counts as 0, which forces the size to be set.
            lfSize = 0!
            If IsNumeric(.Text) Then lfSize = CSng(.Text)

            If FontSize <> lfSize Then
                .Enabled = False
                For liIndex = 0 To .Items.Count - 1
                    If .Items.Item(liIndex).ToString = lsSize Then
                        .SelectedIndex = liIndex
                        Exit For
                    End If
                Next
                ' A size with no matching item, such as 11.5, is written straight into the text.
                If .Text <> lsSize Then .Text = lsSize
                .Enabled = True
            End If
        End With

        IgnoreAttrChange = False
    End Sub

  ''' <summary>
  ''' Gives every selected character the new family while keeping that character's own size and
  ''' style. It returns False only when Rtb is Nothing.
  ''' </summary>
  Public Function ChangeSelectionFontName(ByVal FontName As String, ByVal Rtb As RichTextBox, ByVal Toolbar As ContentsToolbar) As Boolean
    Dim lsName As String
    Dim loRtb As RichTextBox
    Dim lfSize As Single
    Dim loStyle As FontStyle
    Dim i As Integer
    Dim liStart As Integer
    Dim liLength As Integer
    Dim liBefSelStart As Integer
    Dim liBefSelLength As Integer

    ChangeSelectionFontName = False
    IgnoreAttrChange = True

    If Not Rtb Is Nothing Then
      liBefSelStart = Rtb.SelectionStart
      liBefSelLength = Len(Rtb.SelectedText) ' Mono's SelectionLength counts a line break twice
      ' The selection is changed in place: under Mono a round trip of its RTF through goConverter
      ' throws, adds line breaks and drops styles.
      loRtb = Rtb
      ' With nothing selected, no font changes and only the toolbar is updated.
      If loRtb.SelectionLength > 0 Then
        liStart = loRtb.SelectionStart
        liLength = liBefSelLength
        ' Walks the positions in the text. Example: a selection at 10 holding "ab", a line break
        ' and "cd" visits 10 to 14; the break at 12 ends the run, so at most the runs 10..11 and
        ' 13..14 are written.
        For i = liStart To liStart + liLength - 1
          loRtb.SelectionStart = i
          loRtb.SelectionLength = 1
          If Not loRtb.SelectionFont Is Nothing Then
            lfSize = loRtb.SelectionFont.Size
            loStyle = loRtb.SelectionFont.Style
            SetFontRun(loRtb, i, New Font(FontName, lfSize, loStyle))
          End If
        Next i
        ' After the loop i is one past the last character, and passing Nothing flushes the pending
        ' run; without this call the last run is never written.
        SetFontRun(loRtb, i, Nothing)
      End If
      ' Restores the selection from the text length measured before the loop.
      Rtb.SelectionStart = liBefSelStart
      Rtb.SelectionLength = liBefSelLength

      ' A selection of mixed sizes has no SelectionFont; the toolbar then keeps its size.
      If Not Rtb.SelectionFont Is Nothing Then UpdateToolbarFont(FontName, Rtb.SelectionFont.Size, Toolbar)

      ChangeSelectionFontName = True
    End If

    IgnoreAttrChange = False

  End Function

  ''' <summary>
  ''' Same walk as ChangeSelectionFontName, but each character keeps its name and style and takes
  ''' FontSize.
  ''' </summary>
  Public Function ChangeSelectionFontSize(ByVal FontSize As Single, ByVal Rtb As RichTextBox, ByVal Toolbar As ContentsToolbar) As Boolean
    Dim lsName As String
    Dim loRtb As RichTextBox
    Dim lfSize As Single
    Dim loStyle As FontStyle
    Dim i As Integer
    Dim liStart As Integer
    Dim liLength As Integer
    Dim liBefSelStart As Integer
    Dim liBefSelLength As Integer

    ChangeSelectionFontSize = False
    IgnoreAttrChange = True

    If Not Rtb Is Nothing Then
      liBefSelStart = Rtb.SelectionStart
      liBefSelLength = Len(Rtb.SelectedText) ' Mono's SelectionLength counts a line break twice
      loRtb = Rtb ' in place, as in ChangeSelectionFontName
      If loRtb.SelectionLength > 0 Then
        liStart = loRtb.SelectionStart
        liLength = liBefSelLength
        For i = liStart To liStart + liLength - 1
          loRtb.SelectionStart = i
          loRtb.SelectionLength = 1
          If Not loRtb.SelectionFont Is Nothing Then
            lsName = loRtb.SelectionFont.Name
            loStyle = loRtb.SelectionFont.Style
            SetFontRun(loRtb, i, New Font(lsName, FontSize, loStyle))
          End If
        Next i
        SetFontRun(loRtb, i, Nothing)
      End If
      Rtb.SelectionStart = liBefSelStart
      Rtb.SelectionLength = liBefSelLength

      ' When the selection mixes fonts, the toolbar's own name is passed back, so its name
      ' combobox is left as it is and only the size is synchronised.
      If Not Rtb.SelectionFont Is Nothing Then
        UpdateToolbarFont(Rtb.SelectionFont.Name, FontSize, Toolbar)
      Else
        UpdateToolbarFont(Toolbar.miFont.Text, FontSize, Toolbar)
      End If

      ChangeSelectionFontSize = True
    End If

    IgnoreAttrChange = False

  End Function

  ''' <summary>
  ''' Flips one of the four style flags across the selection. The first character that has a font
  ''' decides the direction, and every other character is set to match. Example: "aB" with only B
  ''' bold, toggling Bold, makes both bold. Any other Attr value changes nothing.
  ''' </summary>
  Public Function ToggleFontStyle(ByVal Attr As FontStyle, ByVal Rtb As RichTextBox) As Boolean
    Dim liStart As Integer
    Dim liLength As Integer
    Dim i As Integer
    Dim lbBold As Boolean
    Dim lbItalics As Boolean
    Dim lbStrikeout As Boolean
    Dim lbUL As Boolean
    Dim lbNewAttr As Boolean
    Dim llUnSet As Boolean
    Dim liBeforeSelectStart As Integer
    Dim liBefSelLength As Integer

    ToggleFontStyle = False
    IgnoreAttrChange = True

    If Not Rtb Is Nothing Then
      liBeforeSelectStart = Rtb.SelectionStart
      liBefSelLength = Len(Rtb.SelectedText) ' Mono's SelectionLength counts a line break twice
      ToggleFontStyle = True
      ' In place, as in ChangeSelectionFontName.
      With Rtb
        If .SelectionLength > 0 Then
          ' True until that first character has been read and the direction chosen.
          llUnSet = True
          liStart = .SelectionStart
          liLength = liBefSelLength
          For i = liStart To liStart + liLength - 1
            .SelectionStart = i
            .SelectionLength = 1
            If Not .SelectionFont Is Nothing Then
              GetFontStyleAttributes(.SelectionFont, lbBold, lbItalics, lbUL, lbStrikeout)
              If llUnSet Then
                Select Case Attr
                  Case FontStyle.Bold : lbNewAttr = Not lbBold
                  Case FontStyle.Italic : lbNewAttr = Not lbItalics
                  Case FontStyle.Underline : lbNewAttr = Not lbUL
                  Case FontStyle.Strikeout : lbNewAttr = Not lbStrikeout
                End Select
                llUnSet = False
              End If
              ' Only the toggled flag takes the new value; the other three flags, the family and
              ' the size come from each character's own font.
              Select Case Attr
                Case FontStyle.Bold : SetFontRun(Rtb, i, New Font(.SelectionFont, CreateFontStyleFromAttributes(lbNewAttr, lbItalics, lbUL, lbStrikeout)))
                Case FontStyle.Italic : SetFontRun(Rtb, i, New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbNewAttr, lbUL, lbStrikeout)))
                Case FontStyle.Underline : SetFontRun(Rtb, i, New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbItalics, lbNewAttr, lbStrikeout)))
                Case FontStyle.Strikeout : SetFontRun(Rtb, i, New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbItalics, lbUL, lbNewAttr)))
                Case Else
              End Select
            End If
          Next i
          SetFontRun(Rtb, i, Nothing)
          ' Only this branch moved the selection, so only this branch restores it.
          Rtb.SelectionStart = liBeforeSelectStart
          Rtb.SelectionLength = liBefSelLength
        Else
          ' With nothing selected, only the font at the caret changes.
          With Rtb
            ' A caret-only selection changes the font that is used for text typed next.
            If Not .SelectionFont Is Nothing Then
              GetFontStyleAttributes(.SelectionFont, lbBold, lbItalics, lbUL, lbStrikeout)
              Select Case Attr
                Case FontStyle.Bold : lbNewAttr = Not lbBold
                Case FontStyle.Italic : lbNewAttr = Not lbItalics
                Case FontStyle.Underline : lbNewAttr = Not lbUL
                Case FontStyle.Strikeout : lbNewAttr = Not lbStrikeout
              End Select

              Select Case Attr
                Case FontStyle.Bold : .SelectionFont = New Font(.SelectionFont, CreateFontStyleFromAttributes(lbNewAttr, lbItalics, lbUL, lbStrikeout))
                Case FontStyle.Italic : .SelectionFont = New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbNewAttr, lbUL, lbStrikeout))
                Case FontStyle.Underline : .SelectionFont = New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbItalics, lbNewAttr, lbStrikeout))
                Case FontStyle.Strikeout : .SelectionFont = New Font(.SelectionFont, CreateFontStyleFromAttributes(lbBold, lbItalics, lbUL, lbNewAttr))
                Case Else
              End Select
            End If
          End With
        End If
      End With
    End If

    IgnoreAttrChange = False

  End Function

  ''' <summary>
  ''' The bullet state of the selection decides the direction. Turning bullets on sets both indents
  ''' to 24 pixels, the step IncreaseIndent and DecreaseIndent use; turning them off resets both to
  ''' 0 and drops any earlier indent.
  ''' </summary>
  Public Function ToggleBullet(ByVal Rtb As RichTextBox) As Boolean

    ToggleBullet = False

    If Not Rtb Is Nothing Then
      ToggleBullet = True
      If Rtb.SelectionBullet Then
        Rtb.SelectionBullet = False
        Rtb.SelectionHangingIndent = 0
        Rtb.SelectionIndent = 0
      Else
        Rtb.SelectionBullet = True
        Rtb.SelectionIndent = 24
        Rtb.SelectionHangingIndent = 24
      End If

      With Rtb
        ' The event reports the paragraph and font state after the change, where the selection
        ' has one font.
        If Not .SelectionFont Is Nothing Then
          RaiseEvent SelectionChanged(Me, _
            New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, _
                .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), _
                .SelectionColor))
        End If
      End With

    End If


    Return ToggleBullet

  End Function

  ''' <summary>
  ''' Sets the alignment of the paragraphs the selection touches and reports the new state when the
  ''' selection has one font.
  ''' </summary>
  Public Function LeftJustify(ByVal Rtb As RichTextBox) As Boolean

    LeftJustify = False

    If Not Rtb Is Nothing Then
      LeftJustify = True
      Rtb.SelectionAlignment = HorizontalAlignment.Left
      With Rtb
        If Not .SelectionFont Is Nothing Then RaiseEvent SelectionChanged(Me, New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), .SelectionColor))
      End With
    End If


    Return LeftJustify

  End Function

  ''' <summary>
  ''' Same pattern as LeftJustify with centred alignment; the result is the value assigned to the
  ''' function name.
  ''' </summary>
  Public Function CenterJustify(ByVal Rtb As RichTextBox) As Boolean

    CenterJustify = False

    If Not Rtb Is Nothing Then
      CenterJustify = True
      Rtb.SelectionAlignment = HorizontalAlignment.Center
      With Rtb
        If Not .SelectionFont Is Nothing Then RaiseEvent SelectionChanged(Me, New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), .SelectionColor))
      End With
    End If

  End Function

  Public Function RightJustify(ByVal Rtb As RichTextBox) As Boolean

    RightJustify = False

    If Not Rtb Is Nothing Then
      RightJustify = True
      Rtb.SelectionAlignment = HorizontalAlignment.Right
      With Rtb
        If Not .SelectionFont Is Nothing Then RaiseEvent SelectionChanged(Me, New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), .SelectionColor))
      End With
    End If

  End Function

  ''' <summary>
  ''' Opens a new paragraph dialog modally, seeded with the current indents and alignment; its
  ''' changes reach the editor through ParagraphPropertiesChanged. Without an owner, the dialog is
  ''' shown unowned.
  ''' </summary>
  Public Function PargraphIndent(ByVal Rtb As RichTextBox, ByVal Owner As IWin32Window) As Boolean

    PargraphIndent = False

    If Not Rtb Is Nothing Then
      PargraphIndent = True
      mfrmParagraphProps = New frmParagraphAttrs
      If Not mfrmParagraphProps Is Nothing Then
        With Rtb
          mfrmParagraphProps.InitAttrs(Rtb, .SelectionIndent, .SelectionRightIndent, .SelectionHangingIndent, .SelectionAlignment)
        End With

        If Not IsNothing(Owner) Then
          mfrmParagraphProps.ShowDialog(Owner)
        Else
          mfrmParagraphProps.ShowDialog()
        End If
        mfrmParagraphProps.Close()
      End If
    End If

  End Function

  Public Function IncreaseIndent(ByVal rtb As RichTextBox) As Boolean

    IncreaseIndent = False

    If Not rtb Is Nothing Then
      IncreaseIndent = True
      rtb.SelectionIndent = rtb.SelectionIndent + 24
    End If

  End Function

  Public Function DecreaseIndent(ByVal rtb As RichTextBox) As Boolean

    DecreaseIndent = False

    If Not rtb Is Nothing Then
      DecreaseIndent = True
      rtb.SelectionIndent = rtb.SelectionIndent - 24
    End If

  End Function

  ''' <summary>
  ''' Applies only the properties the dialog flags as changed.
  ''' </summary>
  Private Sub ParagraphPropertiesChanged(ByVal sender As Object, ByVal e As frmParagraphAttrs.ParagraphPropertiesEventArgs) Handles mfrmParagraphProps.ParagraphPropertyChanged

    If Not e.Editor Is Nothing Then
      With e.Editor
        If e.ChangedProperties.HorizAlignment Then .SelectionAlignment = e.HorizAlignment
        ' Indent values are multiplied by 96 before they are stored; for example 0.25 becomes 24.
        If e.ChangedProperties.LeftIndent Then .SelectionIndent = e.LeftIndent * 96
        If e.ChangedProperties.RightIndent Then .SelectionRightIndent = e.RightIndent * 96
        If e.ChangedProperties.HangingIndent Then .SelectionHangingIndent = e.HangingIndent * 96

      End With
    End If

  End Sub


  ''' <summary>
  ''' Resets the selection's font to the report's default content font in Regular style with one
  ''' assignment; colour, alignment and character offset are not changed.
  ''' </summary>
  Public Function ClearAll(ByVal Rtb As RichTextBox) As Boolean

    ClearAll = False

    If Not Rtb Is Nothing Then
      ClearAll = True

      With Rtb
        .SelectionFont = New Font(goReportOpts.ContentsOptions.FontName, CSng(goReportOpts.ContentsOptions.FontSize), FontStyle.Regular)
        If Not .SelectionFont Is Nothing Then
          RaiseEvent SelectionChanged(Me, _
            New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, _
                .SelectionAlignment, .SelectionBullet, (.SelectionCharOffset <> 0), (.SelectionCharOffset < 0), _
                .SelectionColor))
        End If

      End With

    End If

  End Function


  ''' <summary>
  ''' Clears the offset when the selection is raised already or its RTF holds \super, and otherwise
  ''' raises it by 4. The selected RTF is then rewritten and pasted back, and the selection is
  ''' restored, because pasting replaces the selection.
  ''' </summary>
  Public Function ToggleSuperscript(ByVal Rtb As RichTextBox) As Boolean

    Dim loEditBox As RichTextBox
    Dim liStart As Integer
    Dim liLength As Integer
    Dim lsRtf As String
    Dim lbModifySuper As Boolean = False
    Dim liLoc As Integer

    ToggleSuperscript = False

    If Not Rtb Is Nothing Then
      ToggleSuperscript = True

      With Rtb
        If .SelectionCharOffset > 0 Or InStr(.SelectedRtf, "\super") > 0 Then
          .SelectionCharOffset = 0
        Else
          .SelectionCharOffset = 4
          lbModifySuper = True
        End If

        If .SelectionLength > 0 Then
          liStart = .SelectionStart
          liLength = .SelectionLength
          lsRtf = .SelectedRtf
          If .SelectionCharOffset > 0 Then
            liLoc = lsRtf.IndexOf("\up")
            If liLoc <> -1 Then
              lsRtf = lsRtf.Substring(0, liLoc) & "\super" & lsRtf.Substring(liLoc + 4)
              .SelectedRtf = FixEnDashAndOther_RE_Problems(lsRtf.Replace("\sub", ""))
              .SelectionStart = liStart
              .SelectionLength = liLength
            End If
          Else
            ' Lowering removes every \super and \nosupersub from the selected RTF.
            .SelectedRtf = FixEnDashAndOther_RE_Problems(lsRtf.Replace("\super", "").Replace("\nosupersub", ""))
            .SelectionStart = liStart
            .SelectionLength = liLength
          End If
          If Not .SelectionFont Is Nothing Then
            ' Superscript is reported as the direction just chosen, not read back from the editor.
            RaiseEvent SelectionChanged(Me, _
              New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, _
                .SelectionAlignment, .SelectionBullet, lbModifySuper, False, .SelectionColor))
          End If
        End If

      End With

    End If

  End Function


  ''' <summary>
  ''' Mirror of ToggleSuperscript using a negative offset, \dn and \sub.
  ''' </summary>
  Public Function ToggleSubscript(ByVal Rtb As RichTextBox) As Boolean

    Dim loEditBox As RichTextBox
    Dim liStart As Integer
    Dim liLength As Integer
    Dim lsRtf As String
    Dim lbModifySub As Boolean = False
    Dim liLoc As Integer

    ToggleSubscript = False

    If Not Rtb Is Nothing Then
      ToggleSubscript = True

      With Rtb
        If .SelectionCharOffset < 0 Or InStr(.SelectedRtf, "\sub") > 0 Then
          .SelectionCharOffset = 0
        Else
          .SelectionCharOffset = -4
          lbModifySub = True
        End If
        If .SelectionLength > 0 Then
          liStart = .SelectionStart
          liLength = .SelectionLength
          lsRtf = .SelectedRtf
          If .SelectionCharOffset < 0 Then
            liLoc = lsRtf.IndexOf("\dn")
            If liLoc <> -1 Then
              lsRtf = lsRtf.Substring(0, liLoc) & "\sub" & lsRtf.Substring(liLoc + 4)
              .SelectedRtf = FixEnDashAndOther_RE_Problems(lsRtf.Replace("\super", ""))
              .SelectionStart = liStart
              .SelectionLength = liLength
            End If
          ElseIf InStr(lsRtf, "\sub") > 0 Then
            ' Only RTF that holds \sub is pasted back: Mono keeps no char offset and writes no \sub,
            ' and pasting a selection's own RTF that ends at a line end joins that line with the next.
            .SelectedRtf = FixEnDashAndOther_RE_Problems(lsRtf.Replace("\sub", "").Replace("\nosupersub", ""))
            .SelectionStart = liStart
            .SelectionLength = liLength
          End If

          If Not .SelectionFont Is Nothing Then
            RaiseEvent SelectionChanged(Me, _
              New SelectionStatusEventArgs(.SelectionFont.Style, .SelectionFont.Name, .SelectionFont.Size, _
                .SelectionAlignment, .SelectionBullet, False, lbModifySub, .SelectionColor))
          End If
        End If
      End With
    End If

  End Function


  ''' <summary>
  ''' Returns the size of the selection's font. For a selection of mixed fonts it pastes the
  ''' selection's RTF into the shared goConverter, clearing that box's text, and reads the size of
  ''' the first character. It falls back to 10 when Rtb is Nothing, nothing is selected or no font
  ''' is found.
  ''' </summary>
  Public Function SelectionFontSize(ByVal Rtb As RichTextBox) As Single
    Dim loRtb As RichTextBox

    If Not Rtb Is Nothing Then
      If Rtb.SelectionLength > 0 Then
        If Not Rtb.SelectionFont Is Nothing Then
          Return Rtb.SelectionFont.Size
        Else

          loRtb = goConverter
          loRtb.Text = ""
          loRtb.SelectedRtf = FixEnDashAndOther_RE_Problems(Rtb.SelectedRtf)
          loRtb.SelectionStart = 0
          loRtb.SelectionLength = 1
          If Not loRtb.SelectionFont Is Nothing Then
            Return loRtb.SelectionFont.Size
          End If

        End If
      End If
    End If

    ' ----- Return a default
    Return 10!

  End Function

  ''' <summary>
  ''' Seeds the main form's colour dialog with the selection colour and applies the chosen colour
  ''' line by line.
  ''' </summary>
  Public Function FontColor(ByVal Rtb As RichTextBox, ByVal Owner As IWin32Window) As Boolean

    Dim loColorDialog As ColorDialog
    Dim liStart As Integer
    Dim lsSelected As String

    FontColor = False

    If Not Rtb Is Nothing Then
      FontColor = True

      ' ----- Uses the main form's color dialog
      loColorDialog = frmMain.dlgColor
      loColorDialog.Color = Rtb.SelectionColor
      loColorDialog.ShowDialog(Owner)
      ' Mono's colour setter also colours the next line's first character when the selection
      ' crosses a line break, so each line of the selection is coloured alone.
      liStart = Rtb.SelectionStart
      lsSelected = Rtb.SelectedText
      ' Example: a selection at 10 holding "ab", a line break and "cd" colours 10..11 and then
      ' 13..14, because liStart moves past each line and its break, ending at 16.
      For Each lsLine As String In Split(lsSelected, vbLf)
        Rtb.SelectionStart = liStart
        Rtb.SelectionLength = Len(lsLine)
        ' Empty lines are skipped. An empty selection splits into one empty string and still sets
        ' the colour at the caret.
        If lsLine <> "" Or lsSelected = "" Then Rtb.SelectionColor = loColorDialog.Color
        liStart += Len(lsLine) + 1
      Next
      ' After the loop liStart equals the start plus the text length plus 1, so subtracting both
      ' restores the start: 16 - 5 - 1 = 10.
      Rtb.SelectionStart = liStart - Len(lsSelected) - 1
      Rtb.SelectionLength = Len(lsSelected)

      loColorDialog.Dispose()
    End If

  End Function

  ''' <summary>
  ''' Increases the size by one point while it is below 36, so 35.5 becomes 36.5. The size is read
  ''' from Rtb, but the change is applied to goCurStyledTextEditor.
  ''' </summary>
  Public Function FontLarger(ByVal Rtb As RichTextBox, ByVal Toolbar As ContentsToolbar) As Boolean
    Dim lfSize As Single

    FontLarger = False

    If Not Rtb Is Nothing Then
      FontLarger = True
      lfSize = SelectionFontSize(Rtb)
      If lfSize < 36 Then ChangeSelectionFontSize(lfSize + 1, goCurStyledTextEditor, Toolbar)
    End If

  End Function

  ''' <summary>
  ''' Decreases the size by one point while it is above 6, so 6.5 becomes 5.5; as in FontLarger, the
  ''' change goes to goCurStyledTextEditor.
  ''' </summary>
  Public Function FontSmaller(ByVal Rtb As RichTextBox, ByVal Toolbar As ContentsToolbar) As Boolean
    Dim lfSize As Single

    FontSmaller = False

    If Not Rtb Is Nothing Then
      FontSmaller = True
      lfSize = SelectionFontSize(Rtb)
      If lfSize > 6 Then ChangeSelectionFontSize(lfSize - 1, goCurStyledTextEditor, Toolbar)
    End If

  End Function

  ''' <summary>
  ''' Snapshot of the selection's font, paragraph and offset state handed to SelectionChanged
  ''' handlers.
  ''' </summary>
  Public Class SelectionStatusEventArgs

    Public FontName As String = "Arial"
    Public FontSize As Single = 10
    ''' <summary>
    ''' The constructor does not fill this, so its indents stay 0.
    ''' </summary>
    Public ParagraphProperties As New ParagraphInfo
    Public Style As FontStyle
    Public HorizontalAlignment As HorizontalAlignment
    Public Bullets As Boolean
    Public Superscript As Boolean
    Public Subscript As Boolean
    Public FontColor As Color

    Public Sub New(ByVal Style As FontStyle, ByVal FontName As String, ByVal FontSize As Single, _
        ByVal HorzAlignment As HorizontalAlignment, ByVal Bullets As Boolean, ByVal Superscript As Boolean, _
        ByVal Subscript As Boolean, ByVal FontColor As Color)
      Me.Style = Style
      Me.FontName = FontName
      Me.FontSize = FontSize
      Me.HorizontalAlignment = HorzAlignment
      Me.Bullets = Bullets
      Me.Superscript = Superscript
      Me.Subscript = Subscript
      Me.FontColor = FontColor
    End Sub

    Public Class ParagraphInfo
      Public LeftIndent As Double = 0
      Public RightIndent As Double = 0
      Public HangingIndent As Double = 0
    End Class

  End Class

End Class
