Imports System.IO

Public Class ReportGeneration
    ''' <summary>
    ''' The st constants are at once row levels, indexes into mStyles and RTF style numbers \s0 to
    ''' \s5; mStyles(5) holds exactly these six.
    ''' </summary>
    Public Const stCabinet As Integer = 0
    Public Const stDrawer As Integer = 1
    Public Const stFolder As Integer = 2
    Public Const stItem As Integer = 3
    Public Const stContents As Integer = 4
    Public Const stHeader As Integer = 5

    Public Enum ReportOrientation
        poPortrait
        poLandscape
    End Enum

    Public Class FilerPageSize
        Public Height As Integer
        Public Width As Integer
    End Class

    Private mReportScope As ReportItems = ReportItems.All
    Private mPS As FilerPageSize

    Public Enum ReportItems
        All
        CurrentCabinet
        CurrentDrawer
        CurrentFolder
        CurrentItem
        CurrentCabinetWithChildren
        CurrentDrawerWithChildren
        CurrentFolderWithChildren
        CurrentItemWithChildren
    End Enum

    Private ParaStart As String
    Private ParaEnd As String
    Private mStyles(5) As String
    Private mTopTitleEdge As Integer = 0
    Private fDB As FilerDatabase = Nothing
    Private Status As Integer
    Private mFontTable As String = ""
    Private mPageHeight As Single = 11
    Private mPageWidth As Single = 8.5
    Private mProgress As New Progress
    Private mCurCabinet As String = ""
    Private mCurDrawer As String = ""
    Private mCurFolder As String = ""
    Private mCurItem As String = ""
    ''' <summary>
    ''' Tells WriteContents whether the row before had contents; starts False.
    ''' </summary>
    Private mLastContentsWasEmpty As Boolean = False

    ''' <summary>
    ''' ParaStart resets paragraph and character formatting so each title takes only its style. The
    ''' trailing spaces end the control words.
    ''' </summary>
    Public Sub New()
        ParaStart = "\pard\plain "
        ParaEnd = "\par "
    End Sub

    ''' <summary>
    ''' Adds FontName to mFontTable only when FontNumberGivenFontName cannot find it. The shared
    ''' goConverter's text is replaced by a single "X" in that font, and its font table is split.
    ''' Any entry whose name matches, ignoring case, is appended.
    ''' </summary>
    Private Sub AddFontToFontTablex(ByVal FontName As String)
        If FontNumberGivenFontName(FontName) <> "\f99" Then Exit Sub


        ' these contortions are to slide a font into the already existing font table so
        ' that the proper font table tag is used in the report for RTF in contents fields.
        '   We do this by defining an RTF segment that includes the missing font, extracting the
        '   font table for that segment and then extracting the missing font definition and
        '   appending it to the global reports font table.
        '   I know it's a kludge but sometimes that's just what you have to do.
        goConverter.Clear()
        goConverter.Text = "X"
        goConverter.SelectAll()
        goConverter.SelectionFont = New Font(FontName, 10)
        Dim fdNew As RTF_Subs.FontData
        Dim sFontTable As String = RTF_Subs.ExtractRTFFontTable(goConverter.SelectedRtf)

        Dim arFonts() As RTF_Subs.FontData = RTF_Subs.SplitFontTable(sFontTable)
        If arFonts.Length Then
            Dim idx As Integer
            For idx = 0 To UBound(arFonts)
                If arFonts(idx).FontName.ToLower = FontName.ToLower Then
                    fdNew = arFonts(idx)
                    RTF_Subs.AddFontToFontTable(mFontTable, fdNew, True)
                End If
            Next
        End If

        ' end of the questionable practice

    End Sub

    ''' <summary>
    ''' Finds the first "Name;" in mFontTable and walks back to the nearest \f that is followed by a
    ''' digit, returning up to four digits. For example, "{\f1002\fswiss\fcharset0 Arial;}" gives
    ''' "\f1002". "\f99" means not found, and AddFontToFontTablex and ApplyTemplateTitleProperties
    ''' test for exactly that string.
    ''' </summary>
    Private Function FontNumberGivenFontName(ByVal FontName As String) As String
        Dim nStartIdx As Integer = mFontTable.IndexOf(FontName & ";")
        If nStartIdx <> -1 Then
            For idx As Integer = nStartIdx To 0 Step -1
                If mFontTable.Substring(idx, 2) = "\f" Then
                    If IsNumeric(mFontTable.Substring(idx + 2, 1)) Then
                        If IsNumeric(mFontTable.Substring(idx + 3, 1)) Then
                            If IsNumeric(mFontTable.Substring(idx + 4, 1)) Then
                                If IsNumeric(mFontTable.Substring(idx + 5, 1)) Then
                                    Return "\f" & mFontTable.Substring(idx + 2, 4)
                                End If
                                Return "\f" & mFontTable.Substring(idx + 2, 3)
                            End If
                            Return "\f" & mFontTable.Substring(idx + 2, 2)
                        End If
                    End If
                End If
            Next
        End If


        ' font not in our mFonttable
        Return "\f99"

    End Function
    ''' <summary>
    ''' This function is called before ANY report content has been created 
    ''' it needs to go thru the database and find the unique combinations
    ''' of font names amd sizes that are used in the entire report. I should
    ''' store these as a list and then use the list to create the font table
    ''' there must be a way to associate the font file number with its name
    ''' unless I use a single character for a font name.. .r, A, B, C...
    ''' this extends our range from 26 to (A-Z,a-z,aa..az...OR 127..222)
    ''' Then in my style sheet creation code I can use these set of case
    ''' style characters to name the styles.
    ''' </summary>
    Private Function CreateFontTable() As String

        ' A given font is only included ONCE even if multiple font
        ' sizes are used.  How do I handle this? whem making styles?

        Dim lLastExpectedIdx As Integer
        Dim sFontTable As String = ""
        Dim sTemp As String

        Dim oConverter As New RichTextBox
        sFontTable = ""

        ' Each configured font (contents, the four item levels, header) is set on a one-character
        ' selection, so the control's Rtf lists it in its font table.
        With oConverter
            .SelectionFont = New Font("Arial", 10)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.ContentsOptions.FontName, GlobalVars.goReportOpts.ContentsOptions.FontSize)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.ItemOptions(0).FontName, GlobalVars.goReportOpts.ItemOptions(0).FontSize)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.ItemOptions(1).FontName, GlobalVars.goReportOpts.ItemOptions(1).FontSize)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.ItemOptions(2).FontName, GlobalVars.goReportOpts.ItemOptions(2).FontSize)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.ItemOptions(3).FontName, GlobalVars.goReportOpts.ItemOptions(3).FontSize)
            .AppendText("X")
            .SelectionStart = .TextLength - 1
            .SelectionLength = 1


            .SelectionFont = New Font(GlobalVars.goReportOpts.HeaderFont, GlobalVars.goReportOpts.HeaderFontSize)

        End With


        sTemp = oConverter.Rtf
        lLastExpectedIdx = sTemp.IndexOf("{\fonttbl")
        Dim lIdx As Integer
        ' Counts braces from "{\fonttbl" to the brace that closes it, so the nested per-font
        ' groups are kept whole. For "{\fonttbl{\f0\fnil Arial;}}" the count reaches zero on the
        ' last brace. If the control's Rtf has no font table, mFontTable keeps whatever it held
        ' before.
        If lLastExpectedIdx <> -1 Then
            sTemp = sTemp.Substring(lLastExpectedIdx)
            Dim k As Integer = 0
            For lIdx = 0 To sTemp.Length - 1
                If sTemp.Substring(lIdx, 1) = "{" Then k += 1
                If sTemp.Substring(lIdx, 1) = "}" Then k -= 1
                If k = 0 Then
                    mFontTable = sTemp.Substring(0, lIdx + 1)
                    sFontTable = sFontTable & mFontTable
                    Exit For
                End If

            Next
        End If


        ' RTF in the 100's cause real problems with word.  There will NEVER be THIS many fonts!!!
        lIdx = 1

        ' InStr and Mid$ are 1-based here while Substring is 0-based. With lIdx at the backslash,
        ' Substring(0, lIdx + 1) ends just after the "f".
        lIdx = InStr(lIdx, mFontTable, "\f")

        ' Every font entry is renumbered by putting "100" ahead of its digits, so \f0 becomes
        ' \f1000 and \f3 becomes \f1003. Control words such as \fnil or \fcharset0 are skipped
        ' because no digit follows the f. FontNumberGivenFontName reads at most four digits, so
        ' lookups only match while the table holds fewer than ten fonts (\f1000 to \f1009).
        Do While (lIdx > 0)
            If IsNumeric(Mid$(mFontTable, lIdx + 2, 1)) = True Then
                mFontTable = mFontTable.Substring(0, lIdx + 1) & "100" & mFontTable.Substring(lIdx + 1)
                ' Skipping three puts the next search inside the inserted digits, so the same \f
                ' is never matched twice.
                lIdx += 3
            Else
                lIdx += 1
            End If
            lIdx = InStr(lIdx, mFontTable, "\f")
        Loop


        Return mFontTable

    End Function

    ''' <summary>
    ''' Builds the page header, with the title at the center tab and the date and page number as
    ''' chosen. With MirrorMargins, left and right pages get separate headers so the page number
    ''' sits on the outer edge. The date is the generation time in short date format.
    ''' mStyles(stHeader) must already be filled.
    ''' </summary>
    Private Function CreateHeader() As String
        Dim sRTF As String = ""
        Dim sPageNum As String = ""
        With GlobalVars.goReportOpts.PageLayout
            If .NumberPages And .DatePages Then
                If .MirrorMargins Then
                    sRTF &= "{\headerl" & ParaStart & mStyles(stHeader) & "{\field{\*\fldinst page " & sPageNum & "}}\tab " & GlobalVars.goReportOpts.Title & "\tab " & Format(Now(), "d") & "}"
                    sRTF &= "{\headerr" & ParaStart & mStyles(stHeader) & Format(Now(), "d") & "\tab " & GlobalVars.goReportOpts.Title & "\tab " & "{\field{\*\fldinst page " & sPageNum & "}}}"
                Else
                    sRTF &= "{\header" & ParaStart & mStyles(stHeader) & Format(Now(), "d") & "\tab " & GlobalVars.goReportOpts.Title & "\tab " & "{\field{\*\fldinst page " & sPageNum & "}}}"
                End If
            ElseIf .NumberPages Then
                If .MirrorMargins Then
                    sRTF &= "{\headerl" & ParaStart & mStyles(stHeader) & "{\field{\*\fldinst page " & sPageNum & "}}\tab " & GlobalVars.goReportOpts.Title & "}"
                    sRTF &= "{\headerr" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "\tab " & "{\field{\*\fldinst page " & sPageNum & "}}}"
                Else
                    sRTF &= "{\header" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "\tab " & "{\field{\*\fldinst page " & sPageNum & "}}}"
                End If

            ElseIf .DatePages Then
                If .MirrorMargins Then
                    sRTF &= "{\headerl" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "\tab " & Format(Now(), "d") & "}"
                    sRTF &= "{\headerr" & ParaStart & mStyles(stHeader) & Format(Now(), "d") & "\tab " & GlobalVars.goReportOpts.Title & "}"
                Else
                    sRTF &= "{\header" & ParaStart & mStyles(stHeader) & Format(Now(), "d") & "\tab " & GlobalVars.goReportOpts.Title & "}"
                End If

            Else
                If .MirrorMargins Then
                    sRTF &= "{\headerl" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "}"
                    sRTF &= "{\headerr" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "}"
                Else
                    sRTF &= "{\header" & ParaStart & mStyles(stHeader) & "\tab " & GlobalVars.goReportOpts.Title & "}"
                End If
            End If
        End With
        Return sRTF
    End Function

    Private Function CreatePageLayout() As String
        Dim sTopMargin As String = ""
        Dim sBottomMargin As String = ""
        Dim sRightMargin As String = ""
        Dim sLeftMargin As String = ""
        Dim sMirrorMargins As String = ""
        Dim sLineBetween As String = ""
        Dim sColsx As String = ""
        Dim sCols As String = ""
        Dim sPageWidth As String = ""
        Dim sPageHeight As String = ""
        Dim sHeaderYPos As String = ""
        Dim sPageLayout As String = ""

        If GlobalVars.goReportOpts.PageLayout.MirrorMargins Then
            sMirrorMargins = "\margmirror\facingp"
        Else
            sMirrorMargins = ""
        End If

        sTopMargin = "\margt" & CInt(GlobalVars.goReportOpts.PageLayout.TopMargin * 1440)
        sBottomMargin = "\margb" & CInt(GlobalVars.goReportOpts.PageLayout.BottomMargin * 1440)
        ' header is one line 
        ' height of page - (top margin and bottom margin + header height
        ' if header height < top margin then the header and body should be pushed up to be flush with header.

        Dim szHeader As SizeF
        ' Header position example: DpiY 96 gives 15 twips per pixel, so a 1 in top margin and a
        ' 19-pixel line give \headery1155, one line above the body.
        szHeader = frmMain.pnlGraphics.CreateGraphics.MeasureString(" ", New Font(GlobalVars.goReportOpts.HeaderFont, GlobalVars.goReportOpts.HeaderFontSize))
        Dim PPI As Single = 1440 / frmMain.pnlGraphics.CreateGraphics.DpiY

        sHeaderYPos = "\headery" & CInt((GlobalVars.goReportOpts.PageLayout.TopMargin * 1440) - (szHeader.Height * PPI))
        sLeftMargin = "\margl" & CInt(GlobalVars.goReportOpts.PageLayout.LeftMargin * 1440)
        sRightMargin = "\margr" & CInt(GlobalVars.goReportOpts.PageLayout.RightMargin * 1440)
        sPageHeight = "\paperh" & CInt(mPageHeight * 1440)
        sPageWidth = "\paperw" & CInt(mPageWidth * 1440)
        sLineBetween = "\pgnrestart\pgnstarts1"
        sCols = "\cols1"
        sColsx = "\colsx0"

        ' Paper and margin words come before \sectd and section words after it.
        ' \pgnrestart\pgnstarts1 numbers pages from 1.
        sPageLayout = sPageLayout & sPageWidth & sPageHeight & sTopMargin & sBottomMargin & sLeftMargin & sRightMargin & sMirrorMargins & "\sectd" & sLineBetween & sHeaderYPos & sCols & sColsx
        If GlobalVars.goReportOpts.PageLayout.Landscape Then
            sPageLayout = sPageLayout & "\landscape "
        Else
            sPageLayout = sPageLayout & " " 'There should not be line breaks around section marks
        End If

        Return sPageLayout

    End Function


    ''' <summary>
    ''' Builds \s0 to \s5, one per st constant, in the same order as mStyles. Sizes are in
    ''' half-points and spacing in twips, so a 12 pt font with 0.25 in space before gives
    ''' \fs24\sb360. Outline levels run 1 to 4 from cabinet to item.
    ''' </summary>
    Private Function CreateStyleSheet() As String
        Const sParaAlignment As String = "\ql"
        Dim sStyle As String = ""
        Dim sTabSettings As String
        Dim sOutlineLevel As String
        Dim sFontSize As String
        Dim nLevel As Integer
        Dim sSpaceBefore As String = ""
        Dim sSpaceAfter As String = ""
        Dim sIndent As String = ""
        Dim sPageBreak As String = ""
        Dim fPageWidth As Single
        Dim fPageHeight As Single
        Dim sStyleSheet As String = ""

        Dim sTabSettings1 As String
        Dim sTabSettings2 As String

        Dim ItemBorderSettings As String = "\brdrb\brdrs"

        'Individually loop thru each option assemble back into string in mStyles(nLevel)
        For nLevel = stCabinet To stItem
            sStyle = "\s" & nLevel & FontNumberGivenFontName(GlobalVars.goReportOpts.ItemOptions(nLevel).FontName) & sParaAlignment
            sOutlineLevel = "\outlinelevel" & nLevel + 1
            sSpaceBefore = "\sb" & CInt(GlobalVars.goReportOpts.ItemOptions(nLevel).SpaceBefore * 1440)
            sSpaceAfter = "\sa" & CInt(GlobalVars.goReportOpts.ItemOptions(nLevel).SpaceAfter * 1440)
            sIndent = "\li" & CInt(GlobalVars.goReportOpts.ItemOptions(nLevel).Indent * 1440)
            sFontSize = "\fs" & (GlobalVars.goReportOpts.ItemOptions(nLevel).FontSize * 2)
            ' An Always break is built into the level's style with \pagebb, which is why
            ' WriteContents adds nothing for Always.
            If GlobalVars.goReportOpts.ItemOptions(nLevel).PageBreak = ReportOptions.ItemConfig.PageBreakOptions.Always Then
                sPageBreak = "\pagebb "
            Else
                sPageBreak = ""
            End If

            mStyles(nLevel) = sStyle & sOutlineLevel & sSpaceBefore & sSpaceAfter & sIndent & sFontSize & sPageBreak & ItemAttributes(nLevel)

        Next

        nLevel = stContents

        sStyle = "\s4" & FontNumberGivenFontName(GlobalVars.goReportOpts.ContentsOptions.FontName) & sParaAlignment
        sIndent = "\li0"
        sFontSize = "\fs" & (GlobalVars.goReportOpts.ContentsOptions.FontSize * 2)

        mStyles(nLevel) = sStyle & sIndent & sFontSize

        ' NOTE: Maybe I should have left page layout calculations until
        ' I had this code which creates the style sheet... then put the
        ' creation code there....


        If GlobalVars.goReportOpts.PageLayout.Landscape Then
            mPageHeight = GlobalVars.goReportOpts.PageLayout.PageWidth
            mPageWidth = GlobalVars.goReportOpts.PageLayout.PageHeight
        Else
            mPageHeight = GlobalVars.goReportOpts.PageLayout.PageHeight
            mPageWidth = GlobalVars.goReportOpts.PageLayout.PageWidth
        End If

        fPageWidth = mPageWidth
        fPageHeight = mPageHeight
        ' the centerpoint of a page is the page width / 2 !!! not the middle of the middle

        sTabSettings1 = "\tqc\tx" & CInt((fPageWidth / 2 - GlobalVars.goReportOpts.PageLayout.LeftMargin) * 1440)
        sTabSettings2 = "\tqr\tx" & CInt((fPageWidth - (GlobalVars.goReportOpts.PageLayout.LeftMargin + GlobalVars.goReportOpts.PageLayout.RightMargin)) * 1440)

        sTabSettings = sTabSettings1 & sTabSettings2 & " "

        nLevel = stHeader
        sStyle = "\s5" & FontNumberGivenFontName(GlobalVars.goReportOpts.HeaderFont) & sParaAlignment
        sSpaceBefore = ""
        sSpaceAfter = ""
        sFontSize = "\fs" & (GlobalVars.goReportOpts.HeaderFontSize * 2)

        mStyles(nLevel) = sStyle & sTabSettings & sFontSize & ItemBorderSettings
        ' A trailing space ends the last control word of each style, so the style name or text
        ' written after it is not read as part of that word.
        For nLevel = 0 To 5
            mStyles(nLevel) = mStyles(nLevel) & " "
        Next

        sStyleSheet = sStyleSheet & "{\stylesheet"
        sStyleSheet = sStyleSheet & "{" & mStyles(stCabinet) & "Cabinet;}"
        sStyleSheet = sStyleSheet & "{" & mStyles(stDrawer) & "Drawer;}"
        sStyleSheet = sStyleSheet & "{" & mStyles(stFolder) & "Folder;}"
        sStyleSheet = sStyleSheet & "{" & mStyles(stItem) & "Item;}"
        sStyleSheet = sStyleSheet & "{" & mStyles(stContents) & "Contents;}"
        sStyleSheet = sStyleSheet & "{" & mStyles(stHeader) & "Header;}"
        sStyleSheet = sStyleSheet & "}"

        Return sStyleSheet

    End Function

    ''' <summary>
    ''' Wraps text in its own continuous section (\sbknone, no page break) whose left margin is the
    ''' report margin plus Indent, in twips. Indent 0.5 with a 1 in margin gives \marglsxn2160.
    ''' </summary>
    Private Function MakeSectionRTF(ByVal Text As String, ByVal Indent As Single, _
                                    ByVal SpaceBefore As Double, ByVal SpaceAfter As Double, _
                                    ByVal TopBorder As Boolean, ByVal BottomBorder As Boolean) As String

        Dim sTopBorder As String = ""
        Dim sBottomBorder As String = ""

        If TopBorder Then
            ' The top rule is drawn on an empty paragraph at \fs1 (half a point), so it adds
            ' almost no height above the text.
            sTopBorder = "\fs1\brdrt  \par "
        End If
        If BottomBorder Then
            sBottomBorder = "\brdrb "
        End If
        With GlobalVars.goReportOpts
            Text = "\sect\sectd\marglsxn" & CInt((Indent + .PageLayout.LeftMargin) * 1440) & "\sectdefaultcl\sbknone\pard\plain " & sTopBorder & Text & sBottomBorder & "\sect\sectd\sbknone "
        End With
        Return Text

    End Function


    ''' <summary>
    ''' Wraps text in a one-row, one-cell table shifted Indent inches from the left margin. The cell
    ''' is the page width as laid out (the long side in landscape) minus both margins and the
    ''' contents indent: an 8.5 in page with 1 in margins and a 0.5 in indent gives 6 in,
    ''' \trwWidth8640.
    ''' </summary>
    Private Function MakeTableRTF(ByVal Text As String, ByVal Indent As Single, _
                                  ByVal SpaceBefore As Double, ByVal SpaceAfter As Double, _
                                  ByVal TopBorder As Boolean, ByVal BottomBorder As Boolean) As String
        Dim sCellRTF As String = ""
        Dim sCellWidth As String
        Dim sCellXPos As String
        Dim sRowEnd As String = ""

        sCellWidth = "1440"
        sCellRTF = "{\ltrrow}"
        sCellRTF &= "\trowd"
        sCellRTF &= "\irow0"
        sCellRTF &= "\irowband0"
        sCellRTF &= "\lastrow"
        sCellRTF &= "\ltrrow"
        sCellRTF &= "\ts18"
        sCellRTF &= "\trleft" & CInt(Indent * 1440)
        sCellRTF &= "\trftsWidth3"

        With GlobalVars.goReportOpts.PageLayout
            sCellWidth = CInt((mPageWidth - (.LeftMargin + .RightMargin + GlobalVars.goReportOpts.ContentsOptions.Indent)) * 1440).ToString
            sCellRTF &= "\trwWidth" & sCellWidth
        End With
        ' Padding is written only when nonzero; \trspdft3 and \trspdfb3 mark the values as twips.
        If SpaceBefore Then
            sCellRTF &= "\trspdt" & CInt(SpaceBefore * 1440).ToString
            sCellRTF &= "\trspdft3"
        End If
        If SpaceAfter Then
            sCellRTF &= "\trspdb" & CInt(SpaceAfter * 1440).ToString
            sCellRTF &= "\trspdfb3"
        End If
        sCellRTF &= "\clvertalt"
        If TopBorder Then
            sCellRTF &= "\clbrdrt"
            sCellRTF &= "\brdrs"
            sCellRTF &= "\brdrw10"
        Else
            sCellRTF &= "\clbrdrt"
            sCellRTF &= "\brdrtbl"
        End If
        sCellRTF &= "\clbrdrl"
        sCellRTF &= "\brdrtbl"
        If BottomBorder Then
            sCellRTF &= "\clbrdrb"
            sCellRTF &= "\brdrs"
            sCellRTF &= "\brdrw10"
        Else
            sCellRTF &= "\clbrdrb"
            sCellRTF &= "\brdrtbl"
        End If
        sCellRTF &= "\clbrdrr"
        sCellRTF &= "\brdrtbl"
        sCellRTF &= "\cltxlrtb"
        sCellRTF &= "\clftsWidth3"
        sCellRTF &= "\clwWidth" & sCellWidth
        sCellRTF &= "\clshdrawnil"
        ' for debug only... first select Styles form the Style about
        '   Click on a test style and select modify. The modify dialog shows the style
        '   Look for the Style Marker (in each cell) -- Cabinet, Folder etc and it should be
        '   in the style
        '   Looks like when WINWORD is told to RE-Define a style, it doesnt save the property that
        '   marks it as a user defineable style. Once you re-define any style the column of
        '   choices no longer appears in the NEW STYLE DEFINITION dialog box.  Oh... the
        '   newly defined styles can't be applied to existing text... and it wasn't used to create
        '   the existing text (unlike the styles created in the style sheet)
        '   To be clear... this DIALOG BOX appears when using Winwords NEW STYLE DIALOG to re-define an
        '   EXISTING STYLE.f WHen the format box is selected  you get a second dialog box where
        '   you can display a list of all the choices. It is in this second dialog box that
        '   Cell Formating is visible

        '   "\s32\ql\sa120\widctlpar\intbl"      <<< works via cursor select RTF capture
        '   "\s32\ql\sa120\widctlpar\intbl"      works directly from clipboard

        '   "\s32\s32\ql\sa120\widctlpar\intbl"     Fails
        '   "\s0\s0\ql\sa120\widctlpar\intbl"    Fails
        '   "\s32\s0\ql\sa120\widctlpar\intbl"   Fails

        ' RTF above (from clipboard) create a valid cell entry 
        '   when selected and pasted as text into a cell it creates a cell with the
        '   "cell" information in the cell and nothing in the body. The body needs an additional
        '   \cell \right word and a \pard\plain to switch formating back to normal
        '   to define a style base require a \s in addition to the \ql rule.
        '   
        '   \s0 = normal, \s1-n = headings
        '   MERE Addition of \s17 stops the row fromm being created
        '   Heading and modifiation of Style 3 doesn't change its appearance

        With GlobalVars.goReportOpts.PageLayout
            sCellXPos = CInt((.LeftMargin + .PageWidth) * 1440).ToString
            sCellRTF &= "\cellx" & sCellWidth
        End With
        sCellRTF &= "\pard"
        sCellRTF &= "\plain "
        sCellRTF &= "\wrapdefault"
        sCellRTF &= "\adjustright"
        sCellRTF &= "\yts18 "
        ' This group is closed by the "}" in sRowEnd, so the braces of the row stay balanced and
        ' formatting set by the contents ends with the cell.
        sCellRTF &= "{\pard\plain "   ' <<<<<<<<<<<<<<<  <THIS CONFUSED ME FOR DAYS >>>>>>>>>>>>>>>>>>>>>>
        sRowEnd = ("\cell}\row ")

        ' inserting \intbl's at the start of \par results in a whole bunch of empty
        ' cells. When used they must define the END of a cell AND the END of the row!!!!
        Text = Text.Replace("\par", "\intbl\par")

        ' if an RTF block contains more than one \par CODE (ie 2 or more default end of cell markers)
        ' then each of them needs to be properly embedded in the table cell row and celll definitions

        If InStr(Text, "\rtf1") > 0 Then
            Text = Text.Replace("\rtf1", "\rtf1{")
            Text &= "}"

        End If

        Return sCellRTF & Text & sRowEnd

    End Function

    ''' <summary>
    ''' Uses information in the fonttable to enforce font use in a body.
    '''  
    ''' Here are the options for what to do if a body contains text of more
    ''' than one font and we want to enforce a specific font.
    ''' 1) preserve all other attributes and change font name and size based
    '''    on position in the text. This is performed by the code below
    ''' 2) Preserve other attributes and change name and size based on overall
    '''    parameters set by the user in the merge template.
    ''' </summary>
    Private Function EnforceFontSettings(ByVal Setting As ReportOptions.ContentsConfig.FontEnforceOptions, ByVal Contents As String, ByVal FontName As String, ByVal FontSize As Single, ByVal Template As String, ByVal FieldIndex As Integer) As String
        '     {\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Arial;}{\f1\fswiss\fcharset0 Swiss911 XBd BT;}}
        '    {\colortbl ;\red0\green0\blue0;\red0\green0\blue255;}{\stylesheet{ Normal;}{\s1 heading 1;}{\s2 heading 2;}{\s3 heading 3;}{\s4 heading 4;}{\s5 heading 5;}{\s6 heading 6;}}\widowctrl\ftnbj 
        '    \sectd\linex0\endhere\guttersxn0\marglsxn1440\margrsxn1440\margtsxn1440\margbsxn1440\headery400\footery400\cols3\colsx150
        '    \pard\plain {\f1\b\i\fs24 This}


        Dim sTempRTF As String = ""

        Dim nSourceIdx As Integer
        Dim sFieldFontName As String
        Dim nLen As Integer
        Dim nIdx As Integer
        Dim eAttributes As FontStyle


        ' Under DontEnforce the contents come back as they are, except when the template field
        ' disallows styled text. Then the whole text is set to one font, chosen by
        ' iUseReportOptionsFont, and "\pard\fs" gains \f0.
        If Setting = ReportOptions.ContentsConfig.FontEnforceOptions.DontEnforce Then
            ' there is one more check required... then Template requires non-styeld text

            If Template <> "" Then
                Dim ft As Templates.Template = fDB.GetTemplate(Template, Templates.TemplateLocations.LocalDB, sTempRTF)
                ' ft.Fields must have an entry at FieldIndex. Callers pass 0 for untemplated rows,
                ' which never reach this branch.
                If Not ft.Fields(FieldIndex).AllowStyledText Then
                    ' strip all attributes out of contents
                    goConverter.Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(Contents)
                    goConverter.SelectionStart = 0 ' under Mono SelectAll after Rtf needs a placed caret
                    goConverter.SelectAll()
                    If Preferences.iUseReportOptionsFont = True Then
                        goConverter.SelectionFont = New Font(GlobalVars.goReportOpts.ContentsOptions.FontName, GlobalVars.goReportOpts.ContentsOptions.FontSize)
                    Else
                        goConverter.SelectionFont = New Font(Preferences.iFontName, Preferences.iFontSize)
                    End If
                    Contents = goConverter.SelectedRtf.Replace("\pard\fs", "\pard\f0\fs")
                End If
            End If
            Return Contents
        End If

        With goConverter

            .Text = ""
            .Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.MakeRTF(Contents))

            If .TextLength Then

                ' TextLength is zero for empty fields
                ' font numbers differ for empty and non empty fields
                ' potential problem when checking if selected text shares fonts...
                nSourceIdx = 0
                nLen = .TextLength
                ' Each character is selected alone so its own Style (bold, italic, underline)
                ' survives while the name, size or both are replaced. The work grows with text
                ' length. EnforceFontSizeOnly keeps the character's own font name.
                For nIdx = nSourceIdx To nSourceIdx + nLen - 1

                    .SelectionStart = nIdx
                    .SelectionLength = 1

                    ' SelectionFont is Nothing when a selection spans more than one font; such a
                    ' character is left as it is. So is a line break: under Mono a font set on it
                    ' reaches the next line's first character.
                    If Not .SelectionFont Is Nothing AndAlso .SelectedText <> vbLf Then

                        eAttributes = .SelectionFont.Style
                        sFieldFontName = .SelectionFont.Name

                        Select Case Setting

                            Case ReportOptions.ContentsConfig.FontEnforceOptions.EnforceFontNameAndSize
                                .SelectionFont = New Font(FontName, FontSize, eAttributes)

                            Case ReportOptions.ContentsConfig.FontEnforceOptions.EnforceFontSizeOnly
                                .SelectionFont = New Font(sFieldFontName, FontSize, eAttributes)

                            Case Else
                                If Template <> "" Then
                                    Dim tt As Templates.Template = fDB.GetTemplate(Template, Templates.TemplateLocations.LocalDB, sTempRTF)
                                    If Not tt.Fields(FieldIndex).AllowStyledText Then
                                        ' strip all attributes out of contents
                                        .Rtf = RTF_Subs.FixEnDashAndOther_RE_Problems(RTF_Subs.MakeRTF(Contents))
                                        .SelectAll()
                                        If Preferences.iUseReportOptionsFont = True Then
                                            .SelectionFont = New Font(GlobalVars.goReportOpts.ContentsOptions.FontName, GlobalVars.goReportOpts.ContentsOptions.FontSize)
                                        Else
                                            .SelectionFont = New Font(Preferences.iFontName, Preferences.iFontSize)
                                        End If

                                    End If
                                End If

                        End Select

                    End If
                Next
            End If
            .SelectionStart = 0 ' under Mono SelectAll from a caret at the end selects nothing
            .SelectAll()

            If GlobalVars.goReportOpts.ContentsOptions.EnforceOptions <> ReportOptions.ContentsConfig.FontEnforceOptions.DontEnforce Then
                'Delete a stray deff indicator to avoid confusion with default font
                Return goConverter.SelectedRtf.Replace("\deff0", "")
            Else
                Return goConverter.SelectedRtf
            End If
        End With


    End Function
    ''' <summary>
    ''' This routine allows us to add links to items in other databases.
    ''' There is no special processing (necessary). If a text string is
    ''' of the format:  [Here is an external link www.filerlink.itemid#CRLF]
    ''' then selecting that link when printing from say Windows Vista
    ''' (maybe others) causes the link to be non link if it is surrounded
    ''' by the []. Links like this are accepted and go.
    ''' 
    ''' This is NO WAY the intended use for filer but for technical people
    ''' it could work.
    ''' </summary>
    Private Function HandleObjectLinks(ByVal Contents As String) As String
        Dim lCtr As Integer
        lCtr = Contents.IndexOf("www.filerlink.")
        Do While lCtr <> -1
            Dim xEnd As Integer = Contents.IndexOf(" ", lCtr)
            If xEnd <> -1 Then
                Dim xStart As Integer = Contents.LastIndexOf("[", lCtr)
                If xStart <> -1 Then
                    Dim yEnd As Integer = Contents.LastIndexOf("] ", lCtr)
                    If yEnd <> -1 Then
                        'our title goes from xStart+1 to yEnd-1
                        Dim sTitle As String = Contents.Substring(xStart + 1, yEnd - xStart - 1)
                        Contents = Contents.Substring(0, xStart) & sTitle & Contents.Substring(xEnd + 1)

                    End If
                End If
            End If
            Try

                lCtr = Contents.IndexOf("www.filerlink.", lCtr + 1)
            Catch ex As Exception
                lCtr = -1
            End Try
        Loop
        Return Contents

    End Function

    ''' <summary>
    ''' Appends a title paragraph in the level's style. Then, if IncludeContents is on and the
    ''' contents are not empty, it adds the contents as table rows: one row for plain contents, or
    ''' one or two rows per template field. It also records the title as the current cabinet,
    ''' drawer, folder or item.
    ''' </summary>
    Private Sub WriteContents(ByRef Output As String, ByVal Level As Integer, ByVal Title As String, ByVal Contents As String, ByVal Template As String)
        Dim sRTF As String = ""
        Dim sPageBreak As String = ""


        ' Always is left empty here because the level style already carries \pagebb.
        ' IfPriorHasContents breaks only when the row before had contents. mLastContentsWasEmpty
        ' starts False, so the first row with this option breaks too.
        Select Case GlobalVars.goReportOpts.ItemOptions(Level).PageBreak
            Case ReportOptions.ItemConfig.PageBreakOptions.Never
                sPageBreak = ""
            Case ReportOptions.ItemConfig.PageBreakOptions.Always
                sPageBreak = ""
            Case ReportOptions.ItemConfig.PageBreakOptions.IfPriorHasContents
                If mLastContentsWasEmpty = False Then
                    'Yes, this is indeed a page break
                    sPageBreak = "\pagebb "
                End If
        End Select

        Select Case Level
            Case stHeader
                sRTF = sRTF & "{" & ParaStart & mStyles(stHeader) & "/b1 " & Title & "/b0 " & ParaEnd & "}"
            Case stCabinet
                sRTF = sRTF & "{" & ParaStart & mStyles(stCabinet) & sPageBreak & Title & ParaEnd & "}"
                mCurCabinet = Title
            Case stDrawer
                sRTF = sRTF & "{" & ParaStart & mStyles(stDrawer) & sPageBreak & Title & ParaEnd & "}"
                mCurDrawer = Title
            Case stFolder
                sRTF = sRTF & "{" & ParaStart & mStyles(stFolder) & sPageBreak & Title & ParaEnd & "}"
                mCurFolder = Title
            Case stItem
                sRTF = sRTF & "{" & ParaStart & mStyles(stItem) & sPageBreak & Title & ParaEnd & "}"
                mCurItem = Title
        End Select

        If Level <> stHeader Then
            ' here we know the level is one of those that contain user entered info
            ' but if no template was specified, then what... any template can be used
            ' and we don't know what template will be chosen so let's go the easy route

            If (Not RTF_Subs.RTFIsEmpty(Contents)) And (GlobalVars.goReportOpts.IncludeContents = True) Then

                With GlobalVars.goReportOpts.ContentsOptions

                    If Template = "" Then
                        Contents = HandleObjectLinks(Contents)

                        sRTF &= MakeTableRTF(Contents, .Indent, .SpaceBeforeBody, .SpaceAfterBody, .LineAbove, .LineBelow)

                    Else
                        Dim f As FieldEncoderAndDecoder
                        f = New FieldEncoderAndDecoder
                        If Not IsNothing(f) Then
                            f.SplitIntoFields(Contents)
                            Dim sTempRTF As String = ""
                            Dim t As Templates.Template
                            ' t.Fields is indexed by field position, so the template must have at
                            ' least as many fields as SplitIntoFields finds in the contents.
                            t = fDB.GetTemplate(Template, Templates.TemplateLocations.LocalDB, sTempRTF)

                            If f.Count > 0 Then
                                Dim nFieldIdx As Integer

                                For nFieldIdx = 0 To f.Count - 1
                                    Dim bAboveLine, bBelowLine As Boolean
                                    bAboveLine = False
                                    bBelowLine = False

                                    Dim sFieldRTF As String = f(nFieldIdx).RTF
                                    Dim bEmptyField As Boolean
                                    bEmptyField = RTF_Subs.RTFIsEmpty(sFieldRTF)
                                    ' A hidden empty field writes nothing. If it is the first
                                    ' field no LineAbove is drawn, and if it is the last no
                                    ' LineBelow.
                                    If t.Fields(nFieldIdx).HideIfEmpty And bEmptyField Then
                                    Else

                                        ' Putting \pard\plain right after \rtf1 makes each field
                                        ' start from default paragraph and character formatting.
                                        sFieldRTF = sFieldRTF.Replace("\rtf1\", "\rtf1\pard\plain\")
                                        sFieldRTF = HandleObjectLinks(sFieldRTF)

                                        ' LineAbove goes only on the first field and LineBelow
                                        ' only on the last, so a templated body is framed once as
                                        ' a whole.
                                        If nFieldIdx = 0 Then bAboveLine = .LineAbove
                                        If nFieldIdx = f.Count - 1 Then bBelowLine = .LineBelow


                                        If t.Fields(nFieldIdx).AllowStyledText = False Then
                                            ' Mid(..., 4) drops the leading "\s4" of the contents
                                            ' style and keeps its font, indent and size. The
                                            ' contents style string must keep that three-character
                                            ' prefix.
                                            sFieldRTF = "{" & "\pard\plain" & Mid(mStyles(stContents), 4) & RTF_Subs.StripRTFWrapper(sFieldRTF) & "}"
                                        End If
                                        Dim bFollows As Boolean = False

                                        If bFollows Then
                                            If t.Fields(nFieldIdx).ShowTitle Then
                                                If t.Fields(nFieldIdx).TextFollows Then
                                                    sRTF &= MakeTableRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t) & sFieldRTF & "\par ", .Indent, _
                                                                                t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                                Else
                                                    sRTF &= MakeTableRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t) & "\par ", .Indent, _
                                                                                t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                                    If bEmptyField = False Then
                                                        sRTF &= MakeTableRTF(sFieldRTF & "\par ", .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                                0, 0, False, bBelowLine)
                                                    End If
                                                End If
                                            Else
                                                If bEmptyField = False Then
                                                    sRTF &= MakeTableRTF(sFieldRTF & "\par ", .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                                0, 0, bAboveLine, bBelowLine)
                                                End If
                                            End If
                                        Else
                                            ' With TextFollows the title and text share one cell.
                                            ' Otherwise the title gets its own cell and the text a
                                            ' second cell indented by BodyIndent, which is skipped
                                            ' when the field is empty.
                                            If t.Fields(nFieldIdx).ShowTitle Then
                                                If t.Fields(nFieldIdx).TextFollows Then
                                                    sRTF &= MakeTableRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t) & sFieldRTF, .Indent, _
                                                                                t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                                Else
                                                    sRTF &= MakeTableRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t), .Indent, _
                                                                                t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                                    If bEmptyField = False Then
                                                        sRTF &= MakeTableRTF(sFieldRTF, .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                                0, 0, False, bBelowLine)
                                                    End If
                                                End If
                                            Else
                                                If bEmptyField = False Then
                                                    sRTF &= MakeTableRTF(sFieldRTF, .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                                0, 0, bAboveLine, bBelowLine)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        End If

                    End If

                End With
            End If

        End If

        Output = Output & sRTF

    End Sub

    ''' <summary>
    ''' Same rules as WriteContents, but fields become indented sections (MakeSectionRTF) instead of
    ''' table cells, object links are left in place, and the RTF goes straight to FH.
    ''' </summary>
    Private Sub WriteRTFForWordPad(ByVal FH As StreamWriter, ByVal Level As Integer, ByVal Title As String, ByVal Contents As String, ByVal Template As String)
        Dim sRTF As String = ""
        Dim sPageBreak As String = ""


        Select Case GlobalVars.goReportOpts.ItemOptions(Level).PageBreak
            Case ReportOptions.ItemConfig.PageBreakOptions.Never
                sPageBreak = ""
            Case ReportOptions.ItemConfig.PageBreakOptions.Always
                sPageBreak = ""
            Case ReportOptions.ItemConfig.PageBreakOptions.IfPriorHasContents
                If mLastContentsWasEmpty = False Then
                    'Yes, this is indeed a page break
                    sPageBreak = "\pagebb "
                End If
        End Select

        Select Case Level
            Case stHeader
                sRTF = sRTF & "{" & ParaStart & mStyles(stHeader) & "/b1 " & Title & "/b0 " & ParaEnd & "}"
            Case stCabinet
                sRTF = sRTF & "{" & ParaStart & mStyles(stCabinet) & sPageBreak & Title & ParaEnd & "}"
                mCurCabinet = Title
            Case stDrawer
                sRTF = sRTF & "{" & ParaStart & mStyles(stDrawer) & sPageBreak & Title & ParaEnd & "}"
                mCurDrawer = Title
            Case stFolder
                sRTF = sRTF & "{" & ParaStart & mStyles(stFolder) & sPageBreak & Title & ParaEnd & "}"
                mCurFolder = Title
            Case stItem
                sRTF = sRTF & "{" & ParaStart & mStyles(stItem) & sPageBreak & Title & ParaEnd & "}"
                mCurItem = Title
        End Select

        If Level <> stHeader Then
            ' here we know the level is one of those that contain user entered info
            ' but if no template was specified, then what... any template can be used
            ' and we don't know what template will be chosen so let's go the easy route

            If (Not RTF_Subs.RTFIsEmpty(Contents)) And (GlobalVars.goReportOpts.IncludeContents = True) Then

                With GlobalVars.goReportOpts.ContentsOptions

                    If Template = "" Then
                        sRTF &= MakeTableRTF(Contents, .Indent, .SpaceBeforeBody, .SpaceAfterBody, .LineAbove, .LineBelow)

                    Else
                        Dim f As FieldEncoderAndDecoder
                        f = New FieldEncoderAndDecoder
                        If Not IsNothing(f) Then
                            f.SplitIntoFields(Contents)
                            Dim sTempRTF As String = ""
                            Dim t As Templates.Template
                            t = fDB.GetTemplate(Template, Templates.TemplateLocations.LocalDB, sTempRTF)

                            If f.Count > 0 Then
                                Dim nFieldIdx As Integer

                                For nFieldIdx = 0 To f.Count - 1
                                    Dim bAboveLine, bBelowLine As Boolean
                                    bAboveLine = False
                                    bBelowLine = False

                                    Dim sFieldRTF As String = f(nFieldIdx).RTF
                                    Dim bEmptyField As Boolean
                                    bEmptyField = RTF_Subs.RTFIsEmpty(sFieldRTF)
                                    If t.Fields(nFieldIdx).HideIfEmpty And bEmptyField Then
                                    Else
                                        sFieldRTF = sFieldRTF.Replace("\rtf1\", "\rtf1\pard\plain\")
                                        If nFieldIdx = 0 Then bAboveLine = .LineAbove
                                        If nFieldIdx = f.Count - 1 Then bBelowLine = .LineBelow


                                        If t.Fields(nFieldIdx).AllowStyledText = False Then
                                            sFieldRTF = "{" & "\pard\plain" & Mid(mStyles(stContents), 4) & RTF_Subs.StripRTFWrapper(sFieldRTF) & "}"
                                        End If


                                        If t.Fields(nFieldIdx).ShowTitle Then
                                            If t.Fields(nFieldIdx).TextFollows Then
                                                sRTF &= MakeSectionRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t) & sFieldRTF, .Indent, _
                                                                            t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                            Else
                                                sRTF &= MakeSectionRTF(ApplyTemplateTitleProperties(f, nFieldIdx, t), .Indent, _
                                                                            t.Fields(nFieldIdx).SpaceBefore, t.Fields(nFieldIdx).SpaceAfter, bAboveLine, False)
                                                If bEmptyField = False Then
                                                    sRTF &= MakeSectionRTF(sFieldRTF, .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                                0, 0, False, bBelowLine)
                                                End If
                                            End If
                                        Else
                                            If bEmptyField = False Then
                                                sRTF &= MakeSectionRTF(sFieldRTF, .Indent + t.Fields(nFieldIdx).BodyIndent, _
                                                                            0, 0, bAboveLine, bBelowLine)
                                            End If
                                        End If

                                    End If
                                Next
                            End If
                        End If

                    End If

                End With
            End If

        End If

        FH.Write(sRTF)

    End Sub


    ''' <summary>
    ''' Rows are read by position (0 ID, 1 Title, 2 Contents, 3 Template, 4 Level), matching the
    ''' columns QueryReportObjects creates.
    ''' </summary>
    Private Sub WriteRTFForRecordset(ByRef Output As String, ByVal RS As DataTable)

        Dim lID As Integer = 0
        Dim sTitle As String = ""
        Dim sContents As String = ""
        Dim sTemplate As String = ""
        Dim lLevel As Integer = 0

        If Not IsNothing(RS) Then
            For idx As Integer = 0 To RS.Rows.Count - 1
                UpdateProgress(idx + RS.Rows.Count) 'Use 2nd half of progress bar for this operation
                lID = CInt(RS.Rows(idx).Item(0))
                sTitle = RTF_Subs.UnicodeToRTF(CStr(RS.Rows(idx).Item(1)))
                sContents = CStr(RS.Rows(idx).Item(2))
                sTemplate = CStr(RS.Rows(idx).Item(3))
                lLevel = CInt(RS.Rows(idx).Item(4))

                WriteContents(Output, lLevel, sTitle, sContents, sTemplate)

                ' This is set after the row is written, so the next WriteContents call sees
                ' whether the previous row had contents.
                If RTF_Subs.RTFIsEmpty(sContents) Then
                    mLastContentsWasEmpty = True
                Else
                    mLastContentsWasEmpty = False
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Maps the chosen scope and the focused pane to a ReportItems value, falling back to All when
    ''' the focus is none of the listed panes. In the contents list, the selected row's level
    ''' decides.
    ''' </summary>
    Private Function GetReportScope(ByVal ReportScope As ReportOptions.ReportScopes) As ReportItems
        GetReportScope = ReportItems.All

        Select Case ReportScope
            Case ReportOptions.ReportScopes.All
                GetReportScope = ReportItems.All

            Case ReportOptions.ReportScopes.CurrentSelection
                Select Case gFocusItem
                    Case GlobalVars.FocusItem.Contents
                        Dim id As Integer = ListboxSubs.CurrentID()
                        Select Case ListboxSubs.CurrentFilerListLevel
                            Case FilerListBox.FilerListLevel.ltCabinet
                                GetReportScope = ReportItems.CurrentCabinet
                            Case FilerListBox.FilerListLevel.ltDrawer
                                GetReportScope = ReportItems.CurrentDrawer
                            Case FilerListBox.FilerListLevel.ltFolder
                                GetReportScope = ReportItems.CurrentFolder
                            Case FilerListBox.FilerListLevel.ltItem
                                GetReportScope = ReportItems.CurrentItem
                        End Select

                    Case GlobalVars.FocusItem.Cabinet
                        GetReportScope = ReportItems.CurrentCabinet

                    Case GlobalVars.FocusItem.Drawer
                        GetReportScope = ReportItems.CurrentDrawer

                    Case GlobalVars.FocusItem.Folder
                        GetReportScope = ReportItems.CurrentFolder

                    Case GlobalVars.FocusItem.Item
                        GetReportScope = ReportItems.CurrentItem

                End Select

            Case ReportOptions.ReportScopes.CurrentSelectionWithChildren
                Select Case gFocusItem
                    Case GlobalVars.FocusItem.Contents
                        Dim id As Integer = ListboxSubs.CurrentID()
                        Select Case ListboxSubs.CurrentFilerListLevel
                            Case FilerListBox.FilerListLevel.ltCabinet
                                GetReportScope = ReportItems.CurrentCabinetWithChildren
                            Case FilerListBox.FilerListLevel.ltDrawer
                                GetReportScope = ReportItems.CurrentDrawerWithChildren
                            Case FilerListBox.FilerListLevel.ltFolder
                                GetReportScope = ReportItems.CurrentFolderWithChildren
                            Case FilerListBox.FilerListLevel.ltItem
                                GetReportScope = ReportItems.CurrentItemWithChildren
                        End Select

                    Case GlobalVars.FocusItem.Cabinet
                        GetReportScope = ReportItems.CurrentCabinetWithChildren

                    Case GlobalVars.FocusItem.Drawer
                        GetReportScope = ReportItems.CurrentDrawerWithChildren

                    Case GlobalVars.FocusItem.Folder
                        GetReportScope = ReportItems.CurrentFolderWithChildren

                    Case GlobalVars.FocusItem.Item
                        GetReportScope = ReportItems.CurrentItemWithChildren

                End Select
        End Select

    End Function

    Public Sub GenerateReport(ByVal FilePath As String, ByVal FilerDB As FilerDatabase)
        Dim oFH As StreamWriter
        Dim oFI As FileInfo
        Dim RecordSet As DataTable = Nothing
        Dim sRTF As String = ""
        Dim strHeader As String
        fDB = FilerDB

        oFI = New FileInfo(FilePath)
        ' The old file is deleted first, so a file held open elsewhere is reported and the report
        ' stops before anything is written.
        If oFI.Exists Then 'Make sure we can delete the file.
            Try
                Kill(FilePath)
            Catch ex As Exception
                MsgBox("The report file '" & oFI.Name & "'is in use. Please close the file and try generating your report again.")
                Exit Sub
            End Try
        End If
        ' ASCII encoding writes any non-ASCII character as "?", so everything in sRTF must already
        ' be escaped as RTF. Titles go through UnicodeToRTF for this.
        oFH = New StreamWriter(FilePath, False, System.Text.Encoding.ASCII)
        Status = 0

        If IsNothing(oFH) = False Then


            mReportScope = GetReportScope(GlobalVars.goReportOpts.ReportScope)

            RecordSet = QueryReportObjects(mReportScope)
            If IsNothing(RecordSet) = False Then
                If RecordSet.Rows.Count > 0 Then
                    ' The bar runs to twice the row count. PreprocessRecordset reports 0 to n-1
                    ' and WriteRTFForRecordset n to 2n-1, so with 50 rows the bar goes 0 to 99.
                    GlobalVars.StartProgress("Generating Report...", RecordSet.Rows.Count * 2)


                    Dim sFontTable As String = CreateFontTable()

                    RTF_Subs.ResetLastFontIndex()
                    ' PreprocessRecordset may overwrite the Contents column of each row, so it
                    ' must run before WriteRTFForRecordset reads that column.
                    PreprocessRecordset(RecordSet, mFontTable)

                    strHeader = RTF_Subs.RTFIntro
                    ' When fonts are enforced, the document default font (\deff) is set to the
                    ' contents font's index. If the intro has no \deff0, it is inserted after
                    ' \viewkind4 instead. EnforceFontSettings strips \deff0 from each content so
                    ' this default is not overridden.
                    If GlobalVars.goReportOpts.ContentsOptions.EnforceOptions <> ReportOptions.ContentsConfig.FontEnforceOptions.DontEnforce Then
                        If strHeader.IndexOf("\deff0") <> -1 Then
                            strHeader = strHeader.Replace("\deff0", "\deff" & RTF_Subs.FontIndexGivenFontName(goReportOpts.ContentsOptions.FontName, mFontTable))
                        Else
                            strHeader = strHeader.Replace("\viewkind4", "\viewkind4\deff" & RTF_Subs.FontIndexGivenFontName(goReportOpts.ContentsOptions.FontName, mFontTable))
                        End If
                    End If

                    frmMain.DisableInput()
                    ' The font table goes in as a placeholder and is filled in only after every
                    ' row is written. Title fonts met while writing (ApplyTemplateTitleProperties)
                    ' are appended to mFontTable along the way.
                    strHeader &= "%<fonttable>%"
                    ' CreateStyleSheet must come before CreatePageLayout and CreateHeader. It
                    ' fills mStyles, which the header uses, and sets mPageWidth and mPageHeight,
                    ' which the page layout reads. Run out of order, the header gets no style and
                    ' the paper size stays at the 11 by 8.5 defaults.
                    strHeader &= CreateStyleSheet()
                    strHeader &= CreatePageLayout()
                    strHeader &= CreateHeader()

                    WriteRTFForRecordset(sRTF, RecordSet)
                    ' This must run after WriteRTFForRecordset. Replacing the placeholder earlier
                    ' would leave out fonts added during writing, and their \f numbers would point
                    ' at no table entry.
                    strHeader = strHeader.Replace("%<fonttable>%", mFontTable)
                    sRTF = strHeader & sRTF
                    RecordSet.Dispose()

                    GlobalVars.EndProgress("Press F1 for help.")
                End If
            End If
            ' Input is re-enabled and the closing "}" is written even when no rows were found; the
            ' file then holds only that brace.
            frmMain.EnableInput()
            sRTF = sRTF & "}"
            oFH.Write(sRTF)
            oFH.Close()
            oFH = Nothing

            frmMain.SetStatusText("Report Generation Complete.")


        End If


    End Sub


    ''' <summary>
    ''' Runs once over all rows before any RTF is written. Untemplated contents are treated as one
    ''' block with field index 0. Templated contents are split into fields, each processed with its
    ''' own index so EnforceFontSettings can check that field's AllowStyledText, and then joined
    ''' back into the row.
    ''' </summary>
    Private Sub PreprocessRecordset(ByVal RS As DataTable, ByRef MainFontTable As String)
        Dim sContents As String = ""
        Dim sTempFontTable As String
        Dim sTemplateName As String = ""
        Dim sTemplateRTF As String = ""


        If IsNothing(RS) = False Then


            For idx As Integer = 0 To RS.Rows.Count - 1
                GlobalVars.UpdateProgress(idx)
                sContents = CStr(RS.Rows(idx).Item(2))
                sTemplateName = CStr(RS.Rows(idx).Item(3))
                ' A template that the file no longer holds is reported as plain contents.
                If sTemplateName <> "" AndAlso IsNothing(fDB.GetTemplate(sTemplateName, Templates.TemplateLocations.LocalDB, sTemplateRTF)) Then
                    sTemplateName = ""
                    RS.Rows(idx).Item(3) = ""
                End If
                If sTemplateName = "" Then
                    With GlobalVars.goReportOpts.ContentsOptions
                        sContents = EnforceFontSettings(.EnforceOptions, sContents, .FontName, .FontSize, sTemplateName, 0)
                    End With

                    ' NOTE: Need to handle unfiled records here. Unfiled records are identified as those records with a template name.
                    ' When we have a Template name, we also ave a template definition in the database.
                    sTempFontTable = RTF_Subs.ExtractRTFFontTable(sContents)
                    If sTempFontTable <> "" Then

                        MainFontTable = RTF_Subs.AddFontsToMainFontTableAndUpdateRTF(MainFontTable, sTempFontTable, sContents)
                        sContents = RTF_Subs.RemoveFontTableFromRTF(sContents)
                        RS.Rows(idx).Item(2) = sContents

                    End If
                Else
                    Dim f As FieldEncoderAndDecoder
                    f = New FieldEncoderAndDecoder
                    If f IsNot Nothing Then
                        f.SplitIntoFields(sContents)

                        For nFieldIdx As Integer = 0 To f.Count - 1
                            Dim sFieldRTF As String = f(nFieldIdx).RTF
                            With GlobalVars.goReportOpts.ContentsOptions
                                sFieldRTF = EnforceFontSettings(.EnforceOptions, sFieldRTF, .FontName, .FontSize, sTemplateName, nFieldIdx)
                            End With
                            sTempFontTable = RTF_Subs.ExtractRTFFontTable(sFieldRTF)
                            If sTempFontTable <> "" Then
                                MainFontTable = RTF_Subs.AddFontsToMainFontTableAndUpdateRTF(MainFontTable, sTempFontTable, sFieldRTF)
                                f(nFieldIdx).RTF = RTF_Subs.RemoveFontTableFromRTF(sFieldRTF)
                            End If
                        Next
                        sContents = f.JoinFields()
                        RS.Rows(idx).Item(2) = sContents
                        f.Dispose()
                        f = Nothing

                    End If

                End If
            Next
        End If
    End Sub


    Private Function ItemAttributes(ByVal Level As Integer) As String
        Dim atts As String

        ' Fonts like Bold, Italic and Underline are inline attributes not font changes
        ' and so are handled using styles. We can simply use \b\i\ul
        ' to set if present and don't waste color maps on them.


        atts = ""
        If GlobalVars.goReportOpts.ItemOptions(Level).Bold = True Then atts &= "\b"
        If GlobalVars.goReportOpts.ItemOptions(Level).Italic = True Then atts &= "\i"
        If GlobalVars.goReportOpts.ItemOptions(Level).Underline = True Then atts &= "\ul"

        ItemAttributes = atts

    End Function


    ''' <summary>
    ''' Shows the path down to the deepest non-empty level, e.g. "Generating: A&gt;B&gt;C".
    ''' </summary>
    Public Sub UpdateReportProgress(ByVal Cabinet As String, ByVal Drawer As String, ByVal Folder As String, ByVal Item As String)

        If Item <> "" Then
            frmMain.SetStatusText("Generating: " & Cabinet & ">" & Drawer & ">" & Folder & ">" & Item)
        ElseIf Folder <> "" Then
            frmMain.SetStatusText("Generating: " & Cabinet & ">" & Drawer & ">" & Folder)
        ElseIf Drawer <> "" Then
            frmMain.SetStatusText("Generating: " & Cabinet & ">" & Drawer)
        ElseIf Cabinet <> "" Then
            frmMain.SetStatusText("Generating: " & Cabinet)
        Else
            frmMain.SetStatusText("Generating: ***ERROR***")
        End If
    End Sub


    ''' <summary>
    ''' Adds the Plus value in points and returns the size in half-points: 10 with Plus2 gives
    ''' \fs24. DontAlter keeps the size.
    ''' </summary>
    Private Function GetFontSizeRTF(ByVal BodyFontSize As Templates.FontSizes, ByVal DefaultFontSize As Single) As String
        Select Case BodyFontSize
            Case Templates.FontSizes.DontAlter
            Case Templates.FontSizes.Plus1
                DefaultFontSize += 1
            Case Templates.FontSizes.Plus2
                DefaultFontSize += 2
            Case Templates.FontSizes.Plus3
                DefaultFontSize += 3
            Case Templates.FontSizes.Plus4
                DefaultFontSize += 4
            Case Templates.FontSizes.Plus5
                DefaultFontSize += 5
            Case Templates.FontSizes.Plus6
                DefaultFontSize += 6
            Case Templates.FontSizes.Plus7
                DefaultFontSize += 7
            Case Templates.FontSizes.Plus8
                DefaultFontSize += 8
            Case Templates.FontSizes.Plus9
                DefaultFontSize += 9
        End Select

        Return "\fs" & (DefaultFontSize * 2)

    End Function

    ''' <summary>
    ''' Returns the field title as its own RTF group, or "" when ShowTitle is off. TextFollows adds
    ''' ": " before the field text. The braces keep the title's font and bold, italic and underline
    ''' from reaching the text after it.
    ''' </summary>
    Private Function ApplyTemplateTitleProperties(ByVal fed As FieldEncoderAndDecoder, ByVal FieldIdx As Integer, ByVal t As Templates.Template) As String
        Dim sRTF As String = ""
        Dim sTitleFont As String
        Dim sFontNum As String
        Dim fTitleFontSize As Single

        With GlobalVars.goReportOpts.ContentsOptions

            sRTF = t.Fields(FieldIdx).Title
            With t.Fields(FieldIdx)
                If .ShowTitle Then

                    If t.Fields(FieldIdx).TextFollows Then sRTF &= ": "

                    If .Bold Then
                        sRTF = "\b1 " & sRTF
                    End If

                    If .Italic Then
                        sRTF = "\i1 " & sRTF
                    End If

                    If .Underline Then
                        sRTF = "\ul1 " & sRTF
                    End If

                    sTitleFont = goReportOpts.ContentsOptions.FontName
                    fTitleFontSize = goReportOpts.ContentsOptions.FontSize

                    If .TitleFont <> "" Then
                        sTitleFont = .TitleFont
                    End If

                    ' TitleFontSize is added to the contents size, not used in its place: contents
                    ' 10 and TitleFontSize 2 give 12 pt, written as \fs24.
                    If .TitleFontSize > 0 Then
                        fTitleFontSize += .TitleFontSize
                    End If


                    sFontNum = FontNumberGivenFontName(sTitleFont)

                    ' A title font not yet in mFontTable is added first and then looked up again.
                    ' This is why the font table placeholder is only filled at the end of
                    ' GenerateReport.
                    If sFontNum = "\f99" Then AddFontToFontTablex(sTitleFont)

                    sRTF = "{" & FontNumberGivenFontName(sTitleFont) & "\fs" & (fTitleFontSize * 2) & " " & sRTF & "}"

                Else
                    sRTF = ""
                End If
            End With

        End With
        Return sRTF
    End Function

    Private Function QueryReportObjects(ByVal Scope As ReportItems) As DataTable

        Dim lScopeID As Integer = 0
        Dim RS As DataTable

        ' Columns.Add with only a name makes String columns, so ID and Level are stored as text
        ' and read back with CInt.
        RS = New DataTable
        RS.Columns.Add("ID")
        RS.Columns.Add("Title")
        RS.Columns.Add("Contents")
        RS.Columns.Add("Template")
        RS.Columns.Add("Level")

        ' For the "with children" scopes the selected node comes first and its descendants follow
        ' in depth-first order. An item has no children, so only its own row is added.
        Select Case Scope

            Case ReportItems.All
                lScopeID = 0
                QueryAllChildrenOfParent(RS, lScopeID, FilerListBox.FilerListLevel.ltRoot)

            Case ReportItems.CurrentCabinetWithChildren
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stCabinet)
                QueryAllChildrenOfParent(RS, lScopeID, FilerListBox.FilerListLevel.ltCabinet)

            Case ReportItems.CurrentDrawerWithChildren
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltDrawer)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stDrawer)
                QueryAllChildrenOfParent(RS, lScopeID, FilerListBox.FilerListLevel.ltDrawer)

            Case ReportItems.CurrentFolderWithChildren
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltFolder)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stFolder)
                QueryAllChildrenOfParent(RS, lScopeID, FilerListBox.FilerListLevel.ltFolder)

            Case ReportItems.CurrentItemWithChildren
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltItem)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stItem)

                ' there are no children of an item so just break
            Case ReportItems.CurrentCabinet
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltCabinet)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stCabinet)

            Case ReportItems.CurrentDrawer
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltDrawer)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stDrawer)

            Case ReportItems.CurrentFolder
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltFolder)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stFolder)

            Case ReportItems.CurrentItem
                lScopeID = ListboxSubs.IDGivenFilerListType(FilerListBox.FilerListLevel.ltItem)
                AddRowToScopeTable(RS, lScopeID, ReportGeneration.stItem)

        End Select

        Return RS

    End Function


    Private Sub QueryAllChildrenOfParent(ByVal RS As DataTable, ByVal ParentID As Integer, ByVal ParentLevel As FilerListBox.FilerListLevel)

        Dim RSTemp As DataTable = Nothing
        Dim strSortClause As String = ""
        Dim idx As Integer
        Dim lParent As Integer

        ' Children come back sorted by title ignoring case, so each level of the report is
        ' alphabetical.
        RSTemp = frmMain.fDB.AllChildrenOfParent(ParentID, "ID", "ORDER BY [Title] COLLATE NOCASE", strSortClause)

        If IsNothing(RSTemp) = False Then
            If RSTemp.Rows.Count > 0 Then
                For idx = 0 To RSTemp.Rows.Count - 1
                    ' On cancel every level of the walk stops, and the rows gathered so far make
                    ' up the report.
                    If gUserCancelled Then Exit For

                    ' The stored level is ParentLevel + 1 as a number, and it is later read as an
                    ' st constant. So ltRoot + 1 must equal stCabinet, and each deeper
                    ' FilerListLevel must be one more.
                    AddRowToScopeTable(RS, CInt(RSTemp.Rows(idx).Item(0)), ParentLevel + 1)

                    ' Recursion stops once items are reached, since items have no children.
                    If ParentLevel < FilerListBox.FilerListLevel.ltItem Then
                        lParent = CInt(RSTemp.Rows(idx).Item(0))
                        QueryAllChildrenOfParent(RS, lParent, ParentLevel + 1)
                    End If
                Next
            End If
            RSTemp.Dispose()
            RSTemp = Nothing
        End If

    End Sub

    Private Sub AddRowToScopeTable(ByVal RS As DataTable, ByVal ID As Integer, ByVal Level As Integer)
        Dim strSortClause As String = ""
        ' Row 0 of the result is read, so ID must exist in FilerData.
        Dim RSTemp As DataTable = frmMain.fDB.ExecuteQuery("SELECT Title, Contents, Template FROM FilerData WHERE ID = " & ID, strSortClause)
        Dim sContents As String

        If IsNothing(RSTemp) = False Then
            Dim a() As Object = New Object(4) {}
            sContents = CStr(RSTemp.Rows(0).Item(1))
            ' Contents holding only empty RTF are stored as "", so later emptiness checks and
            ' page-break tracking treat them as empty.
            If RTF_Subs.RTFIsEmpty(sContents) Then sContents = ""
            a(0) = ID
            a(1) = CStr(RSTemp.Rows(0).Item(0))
            a(2) = sContents
            a(3) = CStr(RSTemp.Rows(0).Item(2))
            a(4) = Level
            RS.Rows.Add(a)
            RSTemp.Dispose()
            RSTemp = Nothing
        End If
    End Sub

End Class
