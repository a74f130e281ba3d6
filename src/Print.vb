' Builds and prints a report of the filing tree. The database is walked from the root into a
' buffer of titles, contents and levels. That buffer is word-wrapped into a flat array of
' PrintLine objects measured in hundredths of an inch, and a PrintDocument then draws those lines
' page by page to the printer or into a preview dialog. PrintReport drives the sequence: page
' attributes must be set before CreatePrintBuffer reads indents and margins, and both buffers must
' exist before Print or ShowDialog raises BeginPrint and PrintPage. PrintPage keeps its position
' in mCurReportLine, so each page resumes where the previous one stopped.
Partial Public Class Print

    ' US letter paper, 8.5 by 11 inches, in hundredths of an inch.
    Private Const cLetterPageHeight As Integer = 1100
    Private Const cLetterPageWidth As Integer = 850

    ''' <summary>
    ''' Page geometry for the report, every value in hundredths of an inch so it can be used
    ''' directly as print margins and drawing coordinates.
    ''' </summary>
    Structure PrintAttrsInHundredthsOfInch

        Public PageHeight As Integer
        Public PageWidth As Integer
        Public LeftMargin As Integer
        Public RightMargin As Integer
        Public TopMargin As Integer
        Public BottomMargin As Integer

        ''' <summary>
        ''' Extra indent of the contents text, which CreatePrintBuffer adds to LeftMargin to get the
        ''' contents' x position.
        ''' </summary>
        Public ContentsIndent As Integer
        ''' <summary>
        ''' Indent per item level, indexed 0 to 3 after Init; CreatePrintBuffer adds LeftMargin to
        ''' it to place a title.
        ''' </summary>
        Public ItemIndent() As Integer

        ''
        '' PURPOSE: Init the print attributes
        Public Sub Init()
            ' The array field of a structure starts as Nothing, so Init must run before
            ' PrintReport fills the four slots 0 to 3.
            ReDim ItemIndent(3)

            PageHeight = cLetterPageHeight
            PageWidth = cLetterPageWidth
            ' One-inch defaults; PrintReport overwrites all four margins from the page layout
            ' options right after calling Init.
            LeftMargin = 1 * 100
            RightMargin = 1 * 100
            TopMargin = 1 * 100
            BottomMargin = 1 * 100
        End Sub

    End Structure

    ''' <summary>
    ''' One record gathered from the database; Level holds the level passed for the record's parent,
    ''' and CreatePrintBuffer adds one to it.
    ''' </summary>
    Public Structure ReportDetails
        Public ItemTitle As String
        Public Contents As String
        Public Level As FilerListBox.FilerListLevel
    End Structure

    Public ReportOpts As ReportOptions
    Private WithEvents mPRT As New Printing.PrintDocument
    Private WithEvents mPrtPreview As New PrintPreviewDialog
    Private mProgress As New Progress
    Private mPageAttr As PrintAttrsInHundredthsOfInch
    ''' <summary>
    ''' Incremented by WriteHeader once per page and reset to 0 in PrintReport and BeginPrint, so
    ''' each pass, preview or print, numbers from 1.
    ''' </summary>
    Private mPageNo As Integer = 1
    ''' <summary>
    ''' Slot 0 is left empty by CreateReportBuffer; records occupy indexes 1 to mReportBufferCount.
    ''' </summary>
    Private mReportBuffer() As ReportDetails
    Private mReportBufferCount As Integer = 0
    Private mReportLines() As PrintLine
    ''' <summary>
    ''' Index of the last line in mReportLines, or -1 when no lines exist.
    ''' </summary>
    Private mReportLineCount As Integer = -1
    ''' <summary>
    ''' Next line PrintPage should draw; it survives between PrintPage calls so each page continues
    ''' from where the previous one stopped.
    ''' </summary>
    Private mCurReportLine As Integer = 0
    Private mPrintPreview As Boolean = False
    ''' <summary>
    ''' Offset of the printer's printable area from the page corner, subtracted by PrinterX and
    ''' PrinterY; zero in preview.
    ''' </summary>
    Private mHardMarginX As Integer
    Private mHardMarginY As Integer
    ''' <summary>
    ''' Set when PrintPage ends a page because the next line asks for a page break, so that on the
    ''' following page the same line is drawn instead of breaking again.
    ''' </summary>
    Private mPageBreakHandled As Boolean = False

    Public Enum ReportOrientation As Integer
        poPortrait
        poLandscape
    End Enum

    ''' <summary>
    ''' One output line: a run of styled words plus its font and spacing, produced by
    ''' AddWordWrappedStyleRuns and drawn by PrintPage.
    ''' </summary>
    Public Class PrintLine

        Public Style_Run As StyleRun
        Public FontName As String       ' Font Name
        Public FontSize As Single       ' Font Size
        Public Indent As Integer        ' Indent in 1/100 inch
        Public SpaceBefore As Integer   ' Space before in 1/100 inch
        Public SpaceAfter As Integer    ' Space after in 1/100 inch
        Public PageBreakBefore As Boolean
        Public PrintTopLine As Boolean
        Public PrintBottomLine As Boolean
        ''' <summary>
        ''' Distance added before the top rule when PrintTopLine is set, on top of SpaceBefore.
        ''' </summary>
        Public SpaceBeforeLine As Integer
        ''' <summary>
        ''' Distance added after the bottom rule when PrintBottomLine is set, before SpaceAfter.
        ''' </summary>
        Public SpaceAfterLine As Integer

        Public Sub New()
            FontName = "Arial"
            FontSize = 10.0
            Indent = 0
            SpaceBefore = 0
            SpaceAfter = 0
            PageBreakBefore = False
            PrintTopLine = False
            PrintBottomLine = False
            SpaceBeforeLine = 0
            SpaceAfterLine = 0
        End Sub

    End Class

    Public Function PrintIndex() As Boolean
        Return True
    End Function

    Public Sub PrintIndexAll()
    End Sub

    Public Function PrintLabels() As Boolean
        Return True
    End Function

    Public Sub New()

        ReportOpts = goReportOpts

    End Sub

    ''' <summary>
    ''' Appends a record at mReportBufferCount + 1; ReDim Preserve grows the array by one on each
    ''' call, so slot 0 stays unused.
    ''' </summary>
    Private Sub WriteToPrintBuffer(ByVal Label As String, ByVal Contents As String, ByVal Level As FilerListBox.FilerListLevel)

        mReportBufferCount += 1
        ReDim Preserve mReportBuffer(mReportBufferCount)
        mReportBuffer(mReportBufferCount).ItemTitle = Label
        mReportBuffer(mReportBufferCount).Contents = Contents
        mReportBuffer(mReportBufferCount).Level = Level

    End Sub

    ''' <summary>
    ''' Recursively writes every child of ParentID to the report buffer in depth-first order: each
    ''' row is written before its own children, so titles come out as an outline. The query sorts
    ''' rows by title without regard to case. Recursion stops once ParentLevel reaches ltItem.
    ''' </summary>
    Private Sub WriteBufferForAllChildren(ByVal ParentID As Integer,
            ByVal ParentLevel As FilerListBox.FilerListLevel)

        Dim DT As System.Data.DataTable
        Dim VMsg As String
        Dim iRows As Integer
        Dim ID As Integer
        Dim Contents As String
        Dim Title As String

        VMsg = ""
        ' VMsg receives any error text from the query; a non-empty message or an empty result
        ' skips the loop but still disposes the table.
        DT = frmMain.fDB.AllChildrenOfParent(ParentID, "ID, Title, Contents", "ORDER BY [Title] COLLATE NOCASE", VMsg)

        If Not IsNothing(DT) Then

            If VMsg = "" AndAlso DT.Rows.Count > 0 Then

                For iRows = 0 To DT.Rows.Count - 1

                    ' Checked once per row; after this level exits, each caller up the recursion
                    ' reaches its own next row and stops there too, since all levels read the same
                    ' flag.
                    If gUserCancelled Then
                        Exit For
                    End If

                    ID = CInt(DT.Rows(iRows).Item(0))
                    Title = CStr(DT.Rows(iRows).Item(1))
                    Contents = CStr(DT.Rows(iRows).Item(2))

                    ' RTF contents with no text are stored as empty, so CreatePrintBuffer prints
                    ' no body for them.
                    If RTF_Subs.RTFIsEmpty(Contents) Then
                        Contents = ""
                    End If

                    ' Stores the title in the progress slot that matches this row's depth, so the
                    ' status text shows the path down to the current row.
                    Select Case ParentLevel

                        Case FilerListBox.FilerListLevel.ltRoot

                            mProgress.CurCabinet = Title

                        Case FilerListBox.FilerListLevel.ltCabinet

                            mProgress.CurDrawer = Title

                        Case FilerListBox.FilerListLevel.ltDrawer

                            mProgress.CurFolder = Title

                        Case FilerListBox.FilerListLevel.ltFolder

                            mProgress.CurItem = Title

                    End Select

                    mProgress.UpdateProgress()

                    ' The row is written with ParentLevel rather than its own level;
                    ' CreatePrintBuffer adds one to compensate.
                    Call WriteToPrintBuffer(Title, Contents, ParentLevel)

                    ' Reads this row's children one level deeper; a row read with ParentLevel
                    ' ltRoot, for example, has its children read with ltRoot + 1.
                    If ParentLevel < FilerListBox.FilerListLevel.ltItem Then
                        Call WriteBufferForAllChildren(ID, ParentLevel + 1)
                    End If

                Next

            End If

            DT.Dispose()
            DT = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds mReportBuffer from scratch for the chosen scope; only the All scope fills it, so
    ''' any other scope leaves just the empty slot 0 and the report has no body lines.
    ''' </summary>
    Private Sub CreateReportBuffer()

        Dim LevelID As Integer
        Dim WhatString As String = ""
        Dim HowBigString As String = ""
        Dim VMsg As String = ""
        Dim This As String = ""

        mProgress.CurCabinet = ""
        mProgress.CurDrawer = ""
        mProgress.CurFolder = ""
        mProgress.CurItem = ""
        ' Reset to one empty slot at index 0 so that the first record WriteToPrintBuffer writes
        ' lands at index 1.
        mReportBufferCount = 0
        ReDim mReportBuffer(mReportBufferCount)

        Select Case ReportOpts.ReportScope

            Case ReportOptions.ReportScopes.All

                LevelID = 0
                Call WriteBufferForAllChildren(0, FilerListBox.FilerListLevel.ltRoot)

        End Select

        If gUserCancelled Then
            MsgBox("Print was cancelled.")
        End If

    End Sub

    '' PURPOSE: Add a print line
    '' RETURNS: Reference to the new print line
    Private Function AddPrintLine(ByVal FontName As String,
                      ByVal FontSize As Single,
                      ByVal Indent As Integer,
                      ByVal SpaceBefore As Integer,
                      ByVal SpaceAfter As Integer,
                      ByVal PageBreakBefore As Boolean) As PrintLine

        Dim Line As PrintLine

        Line = New PrintLine

        If Not IsNothing(Line) Then

            ' Appends at mReportLineCount + 1, so the first line after ClearReportLines lands at
            ' index 0; callers set the remaining fields, such as rules and SpaceAfter, through the
            ' returned reference.
            mReportLineCount += 1
            ReDim Preserve mReportLines(mReportLineCount)
            mReportLines(mReportLineCount) = Line

            With Line

                .Style_Run = New StyleRun()
                .FontName = FontName
                .FontSize = FontSize
                .Indent = Indent
                .SpaceAfter = SpaceAfter
                .SpaceBefore = SpaceBefore
                .PageBreakBefore = PageBreakBefore

            End With

        End If

        AddPrintLine = Line

    End Function

    ''' <summary>
    ''' Maps the segment's bold, italic and underline flags to the matching FontStyle combination;
    ''' the caller owns the returned Font and must dispose it.
    ''' </summary>
    Private Function CreateFont(ByVal FontName As String,
        ByVal FontSize As Single, ByVal Seg As Segment) As Font

        Dim Fnt As System.Drawing.Font = Nothing

        If Seg.Bold And Seg.Italic And Seg.Underline Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline)
        ElseIf Seg.Bold And Seg.Italic Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Bold Or FontStyle.Italic)
        ElseIf Seg.Bold And Seg.Underline Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Bold Or FontStyle.Underline)
        ElseIf Seg.Italic And Seg.Underline Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Italic Or FontStyle.Underline)
        ElseIf Seg.Bold Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Bold)
        ElseIf Seg.Italic Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Italic)
        ElseIf Seg.Underline Then
            Fnt = New System.Drawing.Font(FontName, FontSize, FontStyle.Underline)
        Else
            Fnt = New System.Drawing.Font(FontName, FontSize)
        End If

        Return Fnt

    End Function

    '' PURPOSE: Destroy the text lines
    Private Sub ClearReportLines()

        Dim i As Integer

        ' With no lines the array holds at most a Nothing slot, so the loop is skipped rather than
        ' calling Clear on Nothing.
        If mReportLineCount <> -1 Then

            For i = 0 To mReportLines.GetUpperBound(0)
                mReportLines(i).Style_Run.Clear()
                mReportLines(i).Style_Run = Nothing
                mReportLines(i) = Nothing
            Next i

        End If

        mReportLineCount = -1
        ' Leaves one Nothing slot at index 0; PrintPage stops at a Nothing line, so an empty
        ' buffer prints only the header.
        ReDim mReportLines(0)

    End Sub

    ''' <summary>
    ''' Returns the x offset, relative to LeftX, of the next half-inch tab stop past LeftX +
    ''' CurrentX; a position already on a stop still moves on. Example: LeftX 100 and CurrentX 30
    ''' give 1.30 inches, whose remainder is below 0.5, so the stop is 1.5 inches and the result is
    ''' 150 - 100 = 50; CurrentX 70 gives 1.70, stop 2.0, result 100.
    ''' </summary>
    Private Function TabWidth(ByVal LeftX As Integer, ByVal CurrentX As Integer) As Integer

        Dim wRem As Double
        Dim wTemp As Double
        Dim wTrunc As Double

        wTemp = CDbl(LeftX + CurrentX) / 100
        wTrunc = Math.Truncate(wTemp)
        wRem = wTemp - wTrunc

        If wRem < 0.5 Then
            wTemp = wTrunc + 0.5
        Else
            wTemp = wTrunc + 1.0
        End If

        '' Round to the next tab stop
        Return CInt(wTemp * 100) - LeftX

    End Function

    ''' <summary>
    ''' Converts a page coordinate to the printer graphics origin, which starts at the printable
    ''' area's corner when printing.
    ''' </summary>
    Private Function PrinterX(ByVal PageX As Integer) As Integer
        PrinterX = PageX - mHardMarginX
    End Function

    Private Function PrinterY(ByVal PageY As Integer) As Integer
        PrinterY = PageY - mHardMarginY
    End Function

    ''' <summary>
    ''' Word-wraps Text into new PrintLine entries so that words fit within AvailableWidth from
    ''' LeftX. RTF text keeps its own styled segments; plain text becomes one segment styled from
    ''' the item options for Level. The first line carries SpaceBefore and the page-break flag, the
    ''' last carries SpaceAfter, and lines in between get no extra spacing. Widths are measured on
    ''' graphics created from the preview dialog and disposed at the end.
    ''' </summary>
    Private Sub AddWordWrappedStyleRuns(ByVal Text As String, ByVal FontName As String, ByVal FontSize As Single,
                                        ByVal AvailableWidth As Integer, ByVal LeftX As Integer, ByVal Level As FilerListBox.FilerListLevel,
                                        ByVal SpaceBefore As Integer, ByVal SpaceAfter As Integer, ByVal PageBreakBefore As Boolean)

        Dim gr As System.Drawing.Graphics
        Dim p As PrintLine
        Dim SegWidth As Integer
        Dim Segment As Segment
        Dim XRunSR As StyleRun

        Dim Style As New StringFormat(StringFormat.GenericTypographic)
        Dim Fnt As Font = Nothing

        gr = mPrtPreview.CreateGraphics()

        Style.FormatFlags = StringFormatFlags.NoFontFallback Or _
           StringFormatFlags.MeasureTrailingSpaces Or _
           StringFormatFlags.NoWrap

        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault

        Dim i, W, k As Integer

        If RTF_Subs.IsRTF(Text) Then

            XRunSR = RTF_Subs.GetStyledTextRun(Text)

        Else

            XRunSR = New StyleRun()

            If Not IsNothing(XRunSR) Then

                Segment = XRunSR.Add(Text)

                ' Only a non-negative level indexes ItemOptions, so a negative level leaves the
                ' segment unstyled.
                If Level >= 0 Then

                    With Segment
                        .Bold = ReportOpts.ItemOptions(Level).Bold
                        .Italic = ReportOpts.ItemOptions(Level).Italic
                        .Underline = ReportOpts.ItemOptions(Level).Underline
                    End With

                End If

            End If

        End If

        If Not IsNothing(XRunSR) Then

            W = 0

            p = AddPrintLine(FontName, FontSize, LeftX, SpaceBefore, 0, PageBreakBefore)

            ' PrintPage adds SpaceBefore and then SpaceBeforeLine before drawing the rule, so with
            ' both equal the rule sits twice SpaceBefore below the previous text, and the contents
            ' start 3 hundredths below it.
            If Level = FilerListBox.FilerListLevel.ltContents Then

                '' Apply line above contents
                If ReportOpts.ContentsOptions.LineAbove Then
                    p.PrintTopLine = True
                    p.SpaceBeforeLine = SpaceBefore
                End If

            End If

            For i = 1 To XRunSR.Count()

                Segment = XRunSR(i)
                Fnt = CreateFont(FontName, FontSize, Segment)

                For k = 0 To Segment.Words.GetUpperBound(0)

                    ' Every word is measured before it is classed, so a carriage return or tab is
                    ' measured too, but that width goes unused.
                    SegWidth = MeasureStringWidth(gr, Segment.Words(k), Fnt)

                    ' A carriage return starts a new line with no spacing and is not stored.
                    If Segment.Words(k) = vbCr Then

                        '''
                        ''' Create new line
                        ''' 
                        p = AddPrintLine(FontName, FontSize, LeftX, 0, 0, False)
                        W = 0

                    ElseIf Segment.Words(k) = vbTab Then
                        ' A tab is stored as its own word and moves W to the next half-inch stop;
                        ' it never causes a wrap, even past AvailableWidth.
                        p.Style_Run.Add(XRunSR(i).Words(k), XRunSR(i).Bold, XRunSR(i).Italic, XRunSR(i).Underline)
                        W = TabWidth(LeftX, W)

                    Else

                        ' Example: with AvailableWidth 600 and W 560, a 60-wide word gives 620, so
                        ' it starts a new line and W becomes 60.
                        If (W + SegWidth) <= AvailableWidth Then

                            '''
                            ''' Word fits on this line
                            '''''''''''''

                            p.Style_Run.Add(XRunSR(i).Words(k), XRunSR(i).Bold, XRunSR(i).Italic, XRunSR(i).Underline)
                            W += SegWidth

                        Else

                            '''
                            ''' Word will not fit
                            '''''''''''''''''''''''

                            p = AddPrintLine(FontName, FontSize, LeftX, 0, 0, False)

                            '' If the word is just a space then throw it away
                            If Segment.Words(k) = " " Then

                                '' Skip to the end of the spaces
                                While k <= Segment.Words.GetUpperBound(0) AndAlso Segment.Words(k) = " "
                                    k += 1
                                End While
                                ' The loop leaves k on the first non-space word or one past the
                                ' end; stepping back one lets Next k land there, so spaces at a
                                ' wrap point are dropped rather than starting the new line.
                                k -= 1
                                W = 0

                            Else
                                p.Style_Run.Add(XRunSR(i).Words(k), XRunSR(i).Bold, XRunSR(i).Italic, XRunSR(i).Underline)
                                W = SegWidth
                            End If

                        End If

                    End If

                Next k

                ' Each segment gets its own font, disposed once all its words are measured.
                Fnt.Dispose()
                Fnt = Nothing

            Next i

            ' Only the final line of the block gets SpaceAfter; p is the last line added, which is
            ' empty if the text ended with a carriage return.
            p.SpaceAfter = SpaceAfter

            If Level = FilerListBox.FilerListLevel.ltContents Then

                '' Apply line below contents
                If ReportOpts.ContentsOptions.LineBelow Then
                    p.PrintBottomLine = True
                    p.SpaceAfterLine = SpaceAfter
                End If

            End If

        End If

        gr.Dispose()

    End Sub

    ''' <summary>
    ''' Turns each buffered record into print lines. Its title goes at the level's indent and width,
    ''' then its contents, if any, at the contents indent across the full text width. Slot 0 is
    ''' skipped as the empty placeholder.
    ''' </summary>
    Private Sub CreatePrintBuffer()

        Dim Title As String
        Dim Contents As String
        Dim IndentLevel As FilerListBox.FilerListLevel
        Dim Indent As Integer
        Dim TextWidth As Integer
        Dim PageWidth As Integer
        Dim ItemWidth As Integer
        Dim PageBreakBefore As Boolean
        Dim SpaceBeforeBody As Integer
        Dim SpaceAfterBody As Integer

        '' Calculate available page content and text width
        TextWidth = mPageAttr.ContentsIndent + mPageAttr.LeftMargin
        ' TextWidth holds the contents' x position from the page edge, and PageWidth the width
        ' available to contents; e.g. page 850, margins 100 each and contents indent 50 give
        ' TextWidth 150 and PageWidth 600.
        PageWidth = mPageAttr.PageWidth - (mPageAttr.RightMargin + mPageAttr.LeftMargin) - mPageAttr.ContentsIndent

        '' Create the client buffer
        ClearReportLines()

        Dim i As Integer

        For i = 1 To mReportBuffer.GetUpperBound(0)

            Title = mReportBuffer(i).ItemTitle
            Contents = mReportBuffer(i).Contents

            ' Records hold their parent's level, so adding one gives the record's own level, which
            ' must fall in 0 to 3 to index ItemIndent.
            IndentLevel = mReportBuffer(i).Level + 1

            '' Calculate the indent position for this item from the page margin
            Indent = mPageAttr.ItemIndent(IndentLevel) + mPageAttr.LeftMargin

            '' Calculate the page width for this item
            ItemWidth = mPageAttr.PageWidth - (mPageAttr.RightMargin + Indent)

            '' Write the title
            With ReportOpts.ItemOptions(IndentLevel)

                ''
                '' VALIDATE: When to break
                ''
                PageBreakBefore = False
                ' Only the Always option forces a break; the flag goes on the title's first line.
                If .PageBreak = ReportOptions.ItemConfig.PageBreakOptions.Always Then
                    PageBreakBefore = True
                End If

                ' Item spacing options are in inches and become hundredths here, e.g. 0.25 becomes
                ' 25.
                AddWordWrappedStyleRuns(Title, .FontName, .FontSize, ItemWidth, Indent, IndentLevel,
                        CInt(.SpaceBefore * 100), CInt(.SpaceAfter * 100), PageBreakBefore)

            End With

            With ReportOpts.ContentsOptions

                SpaceBeforeBody = CInt(.SpaceBeforeBody * 100)
                SpaceAfterBody = CInt(.SpaceAfterBody * 100)

                ' Body spacing is raised to at least 5 hundredths of an inch, so contents never
                ' sit directly against the title or the next entry.
                If SpaceBeforeBody < 5 Then SpaceBeforeBody = 5
                If SpaceAfterBody < 5 Then SpaceAfterBody = 5

                '' Write the contents
                If Contents <> "" Then
                    AddWordWrappedStyleRuns(Contents, .FontName, .FontSize, PageWidth, TextWidth,
                                            FilerListBox.FilerListLevel.ltContents,
                              SpaceBeforeBody, SpaceAfterBody, False)
                End If

            End With

        Next i

        ' Printing starts from the first formatted line.
        mCurReportLine = 0

    End Sub

    ''' <summary>
    ''' Runs the whole report: it sets page geometry from the options, fills both buffers, then
    ''' prints or previews, and clears the print lines once Print or ShowDialog returns.
    ''' </summary>
    Public Sub PrintReport(ByVal PrintPreview As Boolean)

        mPrintPreview = PrintPreview

        If Not IsNothing(mPRT) Then

            mPageAttr.Init()

            '' Init the page configuration
            mPageAttr.LeftMargin = CInt(ReportOpts.PageLayout.LeftMargin * 100)
            mPageAttr.RightMargin = CInt(ReportOpts.PageLayout.RightMargin * 100)
            mPageAttr.TopMargin = CInt(ReportOpts.PageLayout.TopMargin * 100)
            mPageAttr.BottomMargin = CInt(ReportOpts.PageLayout.BottomMargin * 100)

            '' Default to letter paper
            mPageAttr.PageHeight = cLetterPageHeight
            ' Page size is fixed to letter whatever paper the printer holds.
            mPageAttr.PageWidth = cLetterPageWidth

            '' Set printer page size
            With mPRT.DefaultPageSettings.Margins
                ' The same margins go into the document defaults here and into each page's
                ' settings in QueryPageSettings.
                .Top = mPageAttr.TopMargin
                .Left = mPageAttr.LeftMargin
                .Bottom = mPageAttr.BottomMargin
                .Right = mPageAttr.RightMargin
            End With

            Dim L As Integer
            ' Four item levels, 0 to 3, matching the slots Init allocated.
            For L = 0 To 3
                mPageAttr.ItemIndent(L) = CInt(ReportOpts.ItemOptions(L).Indent * 100)
            Next

            mPageAttr.ContentsIndent = CInt(ReportOpts.ContentsOptions.Indent * 100)

            '' Buffer contents for the report
            CreateReportBuffer()

            '' Format lines for output
            CreatePrintBuffer()

            mPageNo = 0

            If mPrintPreview Then

                mPrtPreview.Document = mPRT
                mPrtPreview.ShowDialog()

            Else
                mPRT.Print()

            End If

            ''Reset the report line array
            ClearReportLines()

        End If

    End Sub


    ''' <summary>
    ''' Runs at the start of each print pass, including the preview render and any print started
    ''' from the preview, so position and page numbering restart from the first line each time.
    ''' </summary>
    Private Sub mPRT_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles mPRT.BeginPrint

        mCurReportLine = 0
        mPageNo = 0

        ' Preview graphics start at the page corner; printer graphics start at the printable area.
        If e.PrintAction = Printing.PrintAction.PrintToPreview Then
            mHardMarginX = 0
            mHardMarginY = 0
        Else
            ' HardMarginX and HardMarginY are in hundredths of an inch, the same unit as the page
            ' attributes.
            mHardMarginX = CInt(mPRT.PrinterSettings.DefaultPageSettings.HardMarginX)
            mHardMarginY = CInt(mPRT.PrinterSettings.DefaultPageSettings.HardMarginY)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when any segment of SR contains Text; InStr is 1-based, so a positive result
    ''' means found.
    ''' </summary>
    Private Function StyleRunContainsText(ByVal SR As StyleRun, ByVal Text As String) As Boolean

        Dim k As Integer

        For k = 1 To SR.Count()
            If InStr(SR(k).Text, Text) > 0 Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Draws one page: the header, then lines from mCurReportLine until a line passes the bottom
    ''' margin, a line asks for a page break, or the buffer ends. HasMorePages is set from
    ''' mCurReportLine, so the next call resumes there.
    ''' </summary>
    Private Sub mPRT_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles mPRT.PrintPage

        Dim X As Integer
        Dim Y As Integer
        Dim LeftEdge As Integer
        Dim BottomMargin As Integer
        Dim i As Integer
        Dim gr As Graphics = e.Graphics
        Dim Fnt As Font = Nothing
        Dim p As PrintLine
        Dim Segment As Segment = Nothing
        Dim Style As New StringFormat(StringFormat.GenericTypographic)
        Dim Rect As Rectangle

        Rect = New Rectangle(mPageAttr.LeftMargin, mPageAttr.TopMargin, mPageAttr.PageWidth - mPageAttr.LeftMargin,
                             mPageAttr.PageHeight - mPageAttr.TopMargin)

        '' Find edge of page, in one hundredths of an inch
        LeftEdge = mPageAttr.LeftMargin
        ' WriteHeader replaces Y with TopMargin + 3 through its ByRef argument.
        Y = mPageAttr.TopMargin
        BottomMargin = mPageAttr.PageHeight - mPageAttr.BottomMargin

        Style.FormatFlags = StringFormatFlags.NoFontFallback Or
           StringFormatFlags.MeasureTrailingSpaces Or
           StringFormatFlags.NoWrap

        gr.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault

        '' Print the page header
        Call WriteHeader(e, LeftEdge, Y)

        For i = mCurReportLine To mReportLines.GetUpperBound(0)

            '' If the person restarts printing before the end of the print
            '' buffer was reached then it should continue where it left off
            mCurReportLine = i

            '' Get the current line to print
            p = mReportLines(i)

            ' A Nothing slot marks an empty buffer after ClearReportLines, ending the page with
            ' only the header.
            If IsNothing(p) Then
                Exit For
            End If

            ''
            '' Create new page before printing
            '''''''''''''''''''''''''''''''''''
            If i > 0 Then
                ' The first time a break line is met, the page ends before it with mCurReportLine
                ' still on it; on the next page the flag is already set, so the same line is drawn
                ' and the flag cleared. The first line in the buffer never breaks, so the report
                ' does not open with a blank page.
                If p.PageBreakBefore And Not mPageBreakHandled Then
                    mPageBreakHandled = True
                    Exit For
                Else
                    mPageBreakHandled = False
                End If
            End If

            Y += p.SpaceBefore

            X = p.Indent

            If p.PrintTopLine Then

                ' The rule spans from the line's indent to the right margin, and 3 hundredths then
                ' separate it from the text.
                Y += p.SpaceBeforeLine

                gr.DrawLine(Drawing.Pens.Black,
                            New Point(PrinterX(p.Indent), PrinterY(Y)),
                            New Point(PrinterX(mPageAttr.PageWidth - mPageAttr.RightMargin), PrinterY(Y)))

                Y += 3
            End If

            For k As Integer = 1 To mReportLines(i).Style_Run.Count()

                Segment = mReportLines(i).Style_Run(k)

                '' Print text on line
                If Not IsNothing(Fnt) Then
                    Fnt.Dispose()
                    Fnt = Nothing
                End If

                If (Segment.Text = vbTab) Then
                    ' X is already measured from the page edge, so the tab stop is found with a
                    ' left offset of 0.
                    X = TabWidth(0, X)
                Else

                    Fnt = CreateFont(p.FontName, p.FontSize, Segment)

                    If Not IsNothing(Fnt) Then

                        gr.DrawString(Segment.Text, Fnt, Drawing.Brushes.Black,
                            New PointF(PrinterX(X), PrinterY(Y)))
                        ' X advances by the measured width, so the next segment, possibly in
                        ' another style, continues on the same line.
                        X += MeasureStringWidth(gr, Segment.Text, Fnt)

                    End If

                End If

            Next

            '' Increment vertical space to account for font height
            If IsNothing(Fnt) Then
                Fnt = New Font(p.FontName, p.FontSize)
            End If

            If Not IsNothing(Fnt) Then
                ' Fnt is cleared for every segment, so a line that is empty or ends with a tab
                ' uses the line's plain font for the height, bottom rule and spacing here.
                Y += MeasureStringHeight(gr, "X", Fnt)

                ' The rule is drawn 6 hundredths below the text, while Y moves by 3 plus
                ' SpaceAfterLine.
                If p.PrintBottomLine Then
                    Y += 3
                    gr.DrawLine(Drawing.Pens.Black,
                            New Point(PrinterX(p.Indent), PrinterY(Y + 3)),
                    New Point(PrinterX(mPageAttr.PageWidth - mPageAttr.RightMargin), PrinterY(Y + 3)))
                    Y += CInt(p.SpaceAfterLine)
                End If

                Y += CInt(p.SpaceAfter)

                Fnt.Dispose()
                Fnt = Nothing

            End If

            ' This line has been drawn, so the next page starts after it.
            mCurReportLine = i + 1

            '' See if it will fit
            If Y > BottomMargin Then
                ' Checked only after drawing, so a line that crosses the bottom margin is still
                ' printed in full on this page.
                Exit For
            End If

        Next

        e.HasMorePages = False

        ' mReportLineCount holds the last index. A loop that runs to the end leaves mCurReportLine
        ' one past it, so no further page is requested.
        If mReportLineCount > 0 AndAlso mCurReportLine <= mReportLineCount Then
            e.HasMorePages = True
        End If

    End Sub

    Private Sub mPRT_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles mPRT.QueryPageSettings

        ' Re-applies the configured margins to the settings of every page.
        e.PageSettings.Margins.Top = mPageAttr.TopMargin
        e.PageSettings.Margins.Left = mPageAttr.LeftMargin
        e.PageSettings.Margins.Bottom = mPageAttr.BottomMargin
        e.PageSettings.Margins.Right = mPageAttr.RightMargin

    End Sub

    '' PURPOSE: Writes the page header
    Private Sub WriteHeader(ByVal e As System.Drawing.Printing.PrintPageEventArgs,
                            ByVal LeftEdge As Integer, ByRef CurY As Integer)

        ' Counts the page, then draws the title centered between the margins, the page number
        ' right-aligned at the right margin and the date at the left margin, all with their tops
        ' one title height above the top margin, plus a 2-wide rule along the top margin.
        Dim PageLeft As Integer
        Dim Height As Integer
        Dim RightEdge As Integer
        Dim TopMargin As Integer
        Dim stringWidth As Integer
        Dim PageHalfWidth As Integer
        Dim HeaderY As Integer = 0
        Dim X As Integer
        Dim Width As Integer
        Dim gr As Graphics = e.Graphics
        Dim Fnt As New Font(ReportOpts.HeaderFont, ReportOpts.HeaderFontSize)
        Dim Time As String

        '' Find edge of page, in one hundredths of an inch
        PageLeft = mPageAttr.LeftMargin

        Height = MeasureStringHeight(e.Graphics, ReportOpts.Title, Fnt)
        Width = MeasureStringWidth(e.Graphics, ReportOpts.Title, Fnt)
        stringWidth = Width
        ' Offset that centers the title in the text area; e.g. page 850, margins 100 each and a
        ' 250-wide title give (650 - 250) / 2 = 200, so the title starts at 300.
        PageHalfWidth = CInt((mPageAttr.PageWidth - (mPageAttr.LeftMargin + mPageAttr.RightMargin) - stringWidth) / 2)
        ' Counted once per page here, so numbering restarts with the reset in BeginPrint.
        mPageNo += 1
        HeaderY = mPageAttr.TopMargin - Height

        With ReportOpts.PageLayout

            ' Center the title
            gr.DrawString(ReportOpts.Title, Fnt, Drawing.Brushes.Black,
                    New PointF(PrinterX(PageHalfWidth + LeftEdge), PrinterY(HeaderY)))

            If .NumberPages Then

                Width = MeasureStringWidth(e.Graphics, CStr(mPageNo), Fnt)
                X = mPageAttr.PageWidth - mPageAttr.RightMargin - Width

                gr.DrawString(CStr(mPageNo), Fnt, Drawing.Brushes.Black,
                        New PointF(PrinterX(X), PrinterY(HeaderY)))

            End If

            If .DatePages Then

                ' The named Short Date format follows the current culture's short date pattern.
                Time = Format(Now, "Short Date")

                gr.DrawString(Time, Fnt, Drawing.Brushes.Black,
                    New PointF(PrinterX(PageLeft), PrinterY(HeaderY)))

            End If

        End With

        RightEdge = mPageAttr.PageWidth - mPageAttr.RightMargin
        TopMargin = mPageAttr.TopMargin

        ' Underline the title
        Using HeaderPen As New Pen(Drawing.Color.Black, 2.0)
            gr.DrawLine(HeaderPen,
                    PrinterX(PageLeft), PrinterY(TopMargin), PrinterX(RightEdge), PrinterY(TopMargin))
        End Using

        Fnt.Dispose()

        ' Returned through ByRef so the caller's first line starts just below the header rule.
        CurY = mPageAttr.TopMargin + 3

    End Sub

End Class
