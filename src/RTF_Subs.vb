''' <summary>
''' Manipulates RTF as plain strings: it recognizes and strips the {\rtf header and wrapper, cuts
''' out or extracts the {\fonttbl group by counting braces, parses a font table into FontData
''' records, and merges one table into another while renumbering the \fN references in the body.
''' RTFToPlainText, MakeDefaultValueRTF and GetStyledTextRun load their input into the shared
''' goConverter RichTextBox, so each of them replaces whatever that control held before. pRTFIntro
''' is filled only by ExtractRTFIntro and read by RTFIntro. pLastFontIndex is a counter that
''' CreateFontTableEntry advances, ResetLastFontIndex sets, and AddFontToFontTable reads to report a
''' new font's index.
''' </summary>
Module RTF_Subs


    ''' <summary>
    ''' One font-table entry as SplitFontTable parses it: RTF is the entry with its braces,
    ''' FontIndex is the number after \f, Charset is the \fcharset number, and Family is a family
    ''' word without its backslash, such as "fswiss".
    ''' </summary>
    Public Structure FontData
        Public RTF As String
        Public FontName As String
        Public FontIndex As Integer
        Public Charset As Integer
        Public Family As String
    End Structure


    ''' <summary>
    ''' Stays empty until ExtractRTFIntro has run.
    ''' </summary>
    Private pRTFIntro As String = ""
    ''' <summary>
    ''' Incremented on every CreateFontTableEntry call, even when that call is given an explicit
    ''' index, so it only ever grows between resets.
    ''' </summary>
    Private pLastFontIndex As Integer = 0


    ''' <summary>
    ''' Returns the {\fonttbl group from its opening brace to the brace that closes it, or an empty
    ''' string when there is no table or its braces never balance. For example, "{\rtf1{\fonttbl{\f0
    ''' Arial;}}x}" gives depths 1, 2, 1 and then 0, and so yields "{\fonttbl{\f0 Arial;}}".
    ''' </summary>
    Public Function ExtractRTFFontTable(ByVal RTF As String) As String
        Dim lngBracketCount As Integer
        Dim strOutputRTF As String = ""

        ' The variable first holds the table's start and is then reused as the brace depth.
        lngBracketCount = RTF.IndexOf("{\fonttbl")
        If lngBracketCount <> -1 Then
            RTF = RTF.Substring(lngBracketCount)
            lngBracketCount = 0
            For lngPos = 0 To RTF.Length - 1
                If RTF.Substring(lngPos, 1) = "{" Then lngBracketCount = lngBracketCount + 1
                If RTF.Substring(lngPos, 1) = "}" Then lngBracketCount = lngBracketCount - 1
                ' Position 0 is the table's own opening brace, so the depth first returns to zero
                ' at the brace that matches it.
                If lngBracketCount = 0 Then
                    strOutputRTF = RTF.Substring(0, lngPos + 1)
                    Exit For
                End If
            Next

        End If
        Return strOutputRTF
    End Function


    ''' <summary>
    ''' Returns the input without its {\fonttbl group. When no table is found, the result is an
    ''' empty string rather than the original text.
    ''' </summary>
    Public Function RemoveFontTableFromRTF(ByVal RTF As String) As String
        Dim lngFontTablePos As Integer
        Dim lngBracketCount As Integer
        Dim strOutputRTF As String = ""

        lngFontTablePos = RTF.IndexOf("{\fonttbl")
        If lngFontTablePos <> -1 Then
            lngBracketCount = 0
            For lngPos = lngFontTablePos To RTF.Length - 1
                If RTF.Substring(lngPos, 1) = "{" Then lngBracketCount = lngBracketCount + 1
                If RTF.Substring(lngPos, 1) = "}" Then lngBracketCount = lngBracketCount - 1
                ' At the matching close brace, the text before the table is joined to everything
                ' after that brace.
                If lngBracketCount = 0 Then
                    Try
                        strOutputRTF = RTF.Substring(0, lngFontTablePos) + RTF.Substring(lngPos + 1)
                    Catch ex As Exception

                    End Try

                    Exit For
                End If
            Next

        End If
        Return strOutputRTF

    End Function


    ''' <summary>
    ''' RTF input passes through FixEnDashAndOther_RE_Problems before it is loaded, and non-RTF
    ''' input is shown as it is. Each LF in the control's text becomes CRLF in the result.
    ''' </summary>
    Public Function RTFToPlainText(ByVal RTF As String) As String
        Dim lc As RichTextBox = goConverter
        ' Clearing first keeps text from an earlier use of the shared control out of the result.
        lc.Clear()
        If IsRTF(RTF) Then
            lc.Rtf = FixEnDashAndOther_RE_Problems(RTF)
        Else
            lc.Text = RTF
        End If
        Return Replace(lc.Text, vbLf, vbCrLf)
    End Function


    Public Function RTFIntro() As String
        Return pRTFIntro
    End Function


    ''' <summary>
    ''' When "{\fonttbl" occurs after position 0, returns the text from there up to, but not
    ''' including, the last character. Otherwise it cuts at the first space, keeping that space, and
    ''' drops the last character, so "{\rtf1 abc}" becomes " abc". Input with neither is returned
    ''' unchanged.
    ''' </summary>
    Public Function StripFullRTFIntro(ByVal RTF As String) As String
        Dim lngFilePos As Integer


        lngFilePos = RTF.IndexOf("{\fonttbl")
        ' The test is "> 0", so a string that starts with the font table goes to the space branch.
        If lngFilePos > 0 Then
            RTF = RTF.Substring(lngFilePos)
            RTF = RTF.Substring(0, RTF.Length - 1)

        Else
            lngFilePos = RTF.IndexOf(" ")
            If lngFilePos <> -1 Then
                RTF = RTF.Substring(lngFilePos)
                RTF = RTF.Substring(0, RTF.Length - 1)
            End If
        End If

        Return RTF

    End Function


    ''' <summary>
    ''' After the trim, exactly one header form is removed together with the last character (the
    ''' closing brace). For example, "{\rtf1 Hi}" plus CRLF becomes "{\rtf1 Hi}" and then "Hi". The
    ''' longer prefixes are tested first so that "{\rtf1 " loses its space and its 1. Input shorter
    ''' than 7 characters is returned untouched, and input without an {\rtf prefix is returned
    ''' trimmed.
    ''' </summary>
    Public Function StripRTFWrapper(ByVal RTF As String) As String
        If RTF.Length >= 7 Then

            ' first, remove trailing spaces and special control characters (ASCII <= 32)
            While Asc(RTF.Substring(RTF.Length - 1, 1)) <= 32
                RTF = RTF.Substring(0, RTF.Length - 1)
            End While

            ' then Strip {\rtf1 from the start and } from the end
            If RTF.Substring(0, 7) = "{\rtf1 " Then
                Dim tmp As String = RTF.Substring(7)
                Return tmp.Substring(0, tmp.Length - 1)
            ElseIf RTF.Substring(0, 6) = "{\rtf1" Then
                Dim tmp As String = RTF.Substring(6)
                Return tmp.Substring(0, tmp.Length - 1)
            ElseIf RTF.Substring(0, 6) = "{\rtf " Then
                Dim tmp As String = RTF.Substring(6)
                Return tmp.Substring(0, tmp.Length - 1)
            ElseIf RTF.Substring(0, 5) = "{\rtf" Then
                Dim tmp As String = RTF.Substring(5)
                Return tmp.Substring(0, tmp.Length - 1)
            End If

        End If

        Return RTF
    End Function


    ''' <summary>
    ''' Like StripRTFWrapper but without trimming and without dropping the closing brace, so "{\rtf1
    ''' x}" becomes "x}".
    ''' </summary>
    Public Function StripRTFIntro(ByVal RTF As String) As String
        If RTF.Length >= 7 Then

            ' Strip {\rtf1 from the start  
            If RTF.Substring(0, 7) = "{\rtf1 " Then
                Dim tmp As String = RTF.Substring(7)
                Return tmp
            ElseIf RTF.Substring(0, 6) = "{\rtf1" Then
                Dim tmp As String = RTF.Substring(6)
                Return tmp
            ElseIf RTF.Substring(0, 6) = "{\rtf " Then
                Dim tmp As String = RTF.Substring(6)
                Return tmp
            ElseIf RTF.Substring(0, 5) = "{\rtf" Then
                Dim tmp As String = RTF.Substring(5)
                Return tmp

            End If

        End If

        Return RTF
    End Function


    ''' <summary>
    ''' True for an empty string, or for text of at least 8 characters that starts with "{\rtf" and
    ''' has exactly " }" after its first space, optionally followed by CRLF. "{\rtf1 }" qualifies:
    ''' the space is at 6 and the rest is " }". "{\rtf1\ansi }" also qualifies, because the control
    ''' words before the space are not examined.
    ''' </summary>
    Public Function RTFIsEmpty(ByVal RTF As String) As Boolean
        If RTF.Length = 0 Then
            Return True

        ElseIf RTF.Length >= 8 Then
            ' most common case where RTF has no text and form = {\rtf100 }
            If RTF.Substring(0, 5) = "{\rtf" Then
                Dim pos As Integer = RTF.IndexOf(" ")
                If pos >= 0 Then
                    If RTF.Substring(pos) = " }" Or RTF.Substring(pos) = " }" & vbCrLf Then Return True
                End If
            End If

        End If

        Return False

    End Function


    ''' <summary>
    ''' Only the first five characters are compared, and no other structure is checked.
    ''' </summary>
    Public Function IsRTF(ByVal Text As String) As Boolean
        If Text.Length >= 5 Then
            If Text.Substring(0, 5) = "{\rtf" Then
                Return True
            End If
        End If
        Return False

    End Function


    Public Function UnicodeToRTF(ByVal Text As String) As String
        Dim lngCharVal As Integer
        Dim strOutput As String = ""


        For lngIndex = 0 To Len(Text) - 1
            lngCharVal = AscW(Text.Substring(lngIndex, 1))
            If lngCharVal > 255 Then
                strOutput = strOutput & "\u" & lngCharVal & "\'3f"
            ElseIf lngCharVal > 127 Then
                strOutput = strOutput & "\'" + Hex(lngCharVal)
            Else
                strOutput = strOutput & Text.Substring(lngIndex, 1)
            End If
        Next lngIndex

        Return strOutput

    End Function


    ''' <summary>
    ''' Puts a single space into frmMain.txtConverter, reads the RTF the control generates for it,
    ''' copies four header control words (\ansi, \ansicpg, \deflang and \viewkind, each with its
    ''' parameter), and stores "{\rtf1", those words and a trailing space in pRTFIntro. RTFIntro
    ''' returns an empty string until this has run.
    ''' </summary>
    Public Sub ExtractRTFIntro()
        Dim strCPG As String = ""
        Dim strANSI As String = ""
        Dim strLang As String = ""
        Dim aVType As String = ""
        Dim strChr() As Char
        Dim lngStartPos As Integer
        Dim lngEndPos As Integer
        Dim strRTF As String = ""
        Dim strINSET(2) As Char

        strINSET(0) = "\" '$HEX(5C)
        strINSET(1) = "{" '$HEX(7B)
        strINSET(2) = " "

        strChr = strINSET

        frmMain.txtConverter.Text = " "
        strRTF = frmMain.txtConverter.Rtf
        lngStartPos = InStr(strRTF, "\ansi")
        If lngStartPos > 0 Then
            ' InStr is 1-based and IndexOfAny is 0-based. Starting the search at the InStr result
            ' therefore begins one character past the word's backslash, and the +1 turns the found
            ' delimiter back into a 1-based position for Mid. For "{\rtf1\ansi\ansicpg…": InStr
            ' gives 7, the next "\" is at index 11, which becomes 12, and Mid(…, 7, 5) is "\ansi".
            ' When no delimiter is found, -1 becomes 0 and the word is skipped.
            lngEndPos = strRTF.IndexOfAny(strChr, lngStartPos) + 1
            If lngEndPos > 0 Then
                strANSI = Mid(strRTF, lngStartPos, lngEndPos - lngStartPos)
            End If
        End If

        lngStartPos = InStr(strRTF, "\ansicpg")
        If lngStartPos > 0 Then
            lngEndPos = strRTF.IndexOfAny(strChr, lngStartPos) + 1
            If lngEndPos > 0 Then
                strCPG = Mid(strRTF, lngStartPos, lngEndPos - lngStartPos)
            End If
        End If

        lngStartPos = InStr(strRTF, "\deflang")
        If lngStartPos > 0 Then
            lngEndPos = strRTF.IndexOfAny(strChr, lngStartPos) + 1
            If lngEndPos > 0 Then
                strLang = Mid(strRTF, lngStartPos, lngEndPos - lngStartPos)
            End If
        End If

        lngStartPos = InStr(strRTF, "\viewkind")
        If lngStartPos > 0 Then
            lngEndPos = strRTF.IndexOfAny(strChr, lngStartPos) + 1
            If lngEndPos > 0 Then
                aVType = Mid(strRTF, lngStartPos, lngEndPos - lngStartPos)
            End If
        End If


        pRTFIntro = "{\rtf1" + strANSI + strCPG + strLang + aVType + " "


    End Sub


    ''' <summary>
    ''' Each named control word is rewritten as a hex escape: Hex gives "96" for 150, "97" for 151,
    ''' "95" for 149 and "A0" for 160. The form with a trailing space is replaced first so that its
    ''' delimiting space is consumed, and the bare form then catches words followed directly by
    ''' another control word or a brace. For example, "a\endash b" becomes "a\'96b".
    ''' </summary>
    Public Function FixEnDashAndOther_RE_Problems(ByVal RTF As String) As String

        If InStr(RTF, "\endash ") > 0 Then RTF = Replace(RTF, "\endash ", "\'" & Hex(150))
        If InStr(RTF, "\endash") > 0 Then RTF = Replace(RTF, "\endash", "\'" & Hex(150))
        If InStr(RTF, "\emdash ") > 0 Then RTF = Replace(RTF, "\emdash ", "\'" & Hex(151))
        If InStr(RTF, "\emdash") > 0 Then RTF = Replace(RTF, "\emdash", "\'" & Hex(151))

        If InStr(RTF, "\bullet ") > 0 Then RTF = Replace(RTF, "\bullet ", "\'" & Hex(149))
        If InStr(RTF, "\bullet") > 0 Then RTF = Replace(RTF, "\bullet", "\'" & Hex(149))

        If InStr(RTF, "\enspace ") > 0 Then RTF = Replace(RTF, "\enspace ", "\'" & Hex(160))
        If InStr(RTF, "\enspace") > 0 Then RTF = Replace(RTF, "\enspace", "\'" & Hex(160))

        If InStr(RTF, "\~") > 0 Then RTF = Replace(RTF, "\~", "\'" & Hex(160))

        If InStr(RTF, "\emspace") > 0 Then RTF = Replace(RTF, "\emspace", "\u8195\'20 ")

        Return RTF

    End Function


    ''' <summary>
    ''' A literal backslash-n in the value is first hidden as "&lt;backslash&gt;n" and becomes \par
    ''' once the RTF is built. For example, "a\nb" with no font gives "{\rtf1 a\par b}". With
    ''' ForceFont, the text is loaded into goConverter, fully selected and given that font, and the
    ''' selection's RTF is returned. With ConvertNewLines False, a backslash-n passes through
    ''' unchanged.
    ''' </summary>
    Public Function MakeDefaultValueRTF(ByVal DefaultValue As String, ByVal ForceFont As System.Drawing.Font, Optional ByVal ConvertNewLines As Boolean = True) As String
        If ConvertNewLines Then DefaultValue = Replace(DefaultValue, "\n", "<backslash>n")

        If Not IsRTF(DefaultValue) Then
            If IsNothing(ForceFont) Then
                Return Replace("{\rtf1 " & DefaultValue & "}", "<backslash>n", "\par ")
            Else
                ' Plain text goes in through Text, replacing whatever the shared control held.
                goConverter.Text = DefaultValue
                goConverter.SelectAll()
                goConverter.SelectionFont = ForceFont
                Return Replace(SimpleRTF(goConverter.SelectedRtf), "<backslash>n", "\par ")
            End If
        Else
            If IsNothing(ForceFont) Then
                Return Replace(DefaultValue, "<backslash>n", "\par ")
            Else
                goConverter.Rtf = FixEnDashAndOther_RE_Problems(DefaultValue)
                goConverter.SelectionStart = 0 ' under Mono SelectAll after Rtf needs a placed caret
                goConverter.SelectAll()
                goConverter.SelectionFont = ForceFont
                'the slash-n issue
                Return Replace(SimpleRTF(goConverter.SelectedRtf), "<backslash>n", "\par ")
            End If
        End If

    End Function


    ''' <summary>
    ''' Mono's RichTextBox reads the \par that ends the last paragraph as one more, empty line, and
    ''' writes that \par again, so each load of a document it wrote would add a line. A whole
    ''' document loses its final \par before it is loaded.
    ''' </summary>
    Public Function WithoutFinalPar(ByVal RTF As String) As String
        ' Only a \par directly before the final brace, with optional whitespace between, is
        ' removed: "x\par }" plus CRLF becomes "x}", while "x\pard}" is left as it is.
        Return System.Text.RegularExpressions.Regex.Replace(RTF, "\\par\s*\}\s*$", "}")
    End Function

    ''' <summary>
    ''' Wraps non-RTF text as "{\rtf1 text}" and returns RTF input unchanged.
    ''' </summary>
    Public Function MakeRTF(ByVal FullRTF As String) As String
        If Not IsRTF(FullRTF) Then FullRTF = "{\rtf1 " & FullRTF & "}"
        Return FullRTF

    End Function

    ''' <summary>
    ''' Same behavior as MakeRTF.
    ''' </summary>
    Public Function SimpleRTF(ByVal FullRTF As String) As String
        If Not IsRTF(FullRTF) Then FullRTF = "{\rtf1 " & FullRTF & "}"
        Return FullRTF

    End Function


    ''' <summary>
    ''' Splits the text into runs of equal bold, italic and underline by selecting one character at
    ''' a time in goConverter. A new segment starts whenever any of the three flags differs from the
    ''' previous character's. The first segment is added with no style, and all flags start False,
    ''' so leading unstyled text goes into it. If the first character is styled, that first segment
    ''' stays empty. For example, plain "ab" followed by bold "cd" gives "ab" and then a bold "cd".
    ''' </summary>
    Public Function GetStyledTextRun(ByVal RTF As String) As StyleRun
        Dim ac As StyleRun = New StyleRun
        Dim aSegment As Segment
        Dim RTFLength As Integer
        Dim aStr As String
        Dim txt_lastchar_bold As Boolean
        Dim txt_lastchar_italic As Boolean
        Dim txt_lastchar_underline As Boolean
        Dim txt_currchar_bold As Boolean
        Dim txt_currchar_italic As Boolean
        Dim txt_currchar_underline As Boolean

        Dim Str2 As String = ""
        Dim i As Integer

        txt_lastchar_bold = False
        txt_lastchar_italic = False
        txt_lastchar_underline = False

        txt_currchar_bold = False
        txt_currchar_italic = False
        txt_currchar_underline = False

        If Not IsNothing(ac) Then

            aSegment = ac.Add("")

            With goConverter
                .Clear()
                Try
                    ' A load that throws is ignored, and the loop reads whatever text the control
                    ' then holds.
                    .Rtf = FixEnDashAndOther_RE_Problems(RTF)
                Catch ex As Exception

                End Try

                RTFLength = Len(.Text)
                For i = 1 To RTFLength
                    .SelectionStart = i - 1
                    .SelectionLength = 1
                    aStr = .SelectedText

                    txt_lastchar_bold = txt_currchar_bold
                    txt_lastchar_italic = txt_currchar_italic
                    txt_lastchar_underline = txt_currchar_underline


                    ' When a read throws, for example because SelectionFont is Nothing, the flag
                    ' keeps the previous character's value and the character joins the current
                    ' run.
                    With .SelectionFont

                        Try
                            txt_currchar_bold = .Bold
                        Catch ex As Exception

                        End Try

                        Try
                            txt_currchar_italic = .Italic

                        Catch ex As Exception

                        End Try

                        Try
                            txt_currchar_underline = .Underline

                        Catch ex As Exception

                        End Try

                    End With


                    If txt_currchar_bold <> txt_lastchar_bold Or txt_currchar_italic <> txt_lastchar_italic Or txt_lastchar_underline <> txt_currchar_underline Then
                        ' Characters are collected in Str2 and written to a segment only when that
                        ' segment is closed.
                        aSegment.ChangeText(Str2)
                        Str2 = ""
                        aSegment = ac.Add("", txt_currchar_bold, txt_currchar_italic, txt_currchar_underline)

                    End If
                    Str2 = Str2 & aStr
                Next
            End With
            ' Writes the last run, which is never closed inside the loop.
            aSegment.ChangeText(Str2)
        End If

        Return ac

    End Function



    ''' <summary>
    ''' Builds "{\fN\family\fcharsetC name;}". After ResetLastFontIndex, Arial with family fswiss
    ''' and charset 0 gives "{\f20\fswiss\fcharset0 Arial;}". An index of 0 selects the counter, so
    ''' \f0 cannot be requested explicitly.
    ''' </summary>
    Public Function CreateFontTableEntry(ByVal FontDat As FontData, Optional ByVal FontIndex As Integer = 0) As String
        pLastFontIndex += 1
        If FontIndex = 0 Then
            Return "{\f" & pLastFontIndex & "\" & FontDat.Family & "\fcharset" & FontDat.Charset & " " & FontDat.FontName & ";}"
        Else
            Return "{\f" & FontIndex & "\" & FontDat.Family & "\fcharset" & FontDat.Charset & " " & FontDat.FontName & ";}"
        End If

    End Function


    ''' <summary>
    ''' Appends a new entry in front of the table's last character (its closing brace), updating
    ''' FontTable by reference. The returned index is read from the counter before the entry is
    ''' made, which equals the entry's \f number when FindHighestFontIndex is False. When it is
    ''' True, the entry is numbered one past the highest index found in the table.
    ''' </summary>
    Public Function AddFontToFontTable(ByRef FontTable As String, ByVal FontDat As FontData, Optional ByVal FindHighestFontIndex As Boolean = False) As String
        Dim strFontIndex As String
        Dim strAdd As String
        Dim Fonts() As FontData
        Dim lngLargestFontIndex As Integer

        strFontIndex = CStr(pLastFontIndex + 1)
        If FindHighestFontIndex Then
            Fonts = SplitFontTable(FontTable)
            lngLargestFontIndex = 0
            For lngIndex As Integer = 0 To UBound(Fonts)
                If Fonts(lngIndex).FontIndex > lngLargestFontIndex Then lngLargestFontIndex = Fonts(lngIndex).FontIndex
            Next
            lngLargestFontIndex = lngLargestFontIndex + 1
            FontDat.FontIndex = lngLargestFontIndex
        End If

        strAdd = CreateFontTableEntry(FontDat, If(FindHighestFontIndex, FontDat.FontIndex, 0))
        ' "{\fonttbl{\f0 Arial;}}" becomes "{\fonttbl{\f0 Arial;}{\f20\fnil\fcharset0 X;}}".
        FontTable = FontTable.Substring(0, FontTable.Length - 1) & strAdd & "}"

        Return strFontIndex

    End Function


    ''' <summary>
    ''' Returns the index of the first entry whose name, charset and family all match, converted to
    ''' a string, or "" when none matches.
    ''' </summary>
    Public Function FontIndexGivenFontData(ByVal FontDat As FontData, ByVal FontTable As String) As String
        Dim Fonts() As FontData

        Fonts = SplitFontTable(FontTable)

        For lngPos As Integer = 0 To UBound(Fonts)
            With Fonts(lngPos)
                If .FontName = FontDat.FontName And .Charset = FontDat.Charset And .Family = FontDat.Family Then
                    Return .FontIndex
                End If
            End With


        Next

        Return ""

    End Function


    ''' <summary>
    ''' Same lookup as FontIndexGivenFontData, but by name alone.
    ''' </summary>
    Public Function FontIndexGivenFontName(ByVal FontName As String, ByVal FontTable As String) As String
        Dim Fonts() As FontData

        Fonts = SplitFontTable(FontTable)

        For lngPos As Integer = 0 To UBound(Fonts)
            With Fonts(lngPos)
                If .FontName = FontName Then
                    Return .FontIndex
                End If
            End With


        Next

        Return ""

    End Function


    ''' <summary>
    ''' Expects a table laid out like ExtractRTFFontTable's result, with entries packed as
    ''' "{…;}{…;}" and no gaps between them.
    ''' </summary>
    Public Function SplitFontTable(ByVal FontTable As String) As FontData()
        Dim strSplitIt() As String
        Dim aFontData() As FontData
        Dim strTmp() As String
        Dim lngSpacePos As Integer
        Dim lngSpace As Integer
        Dim lngFCharset As Integer


        ' This drops the 9 characters of "{\fonttbl" plus the first entry's brace. For
        ' "{\fonttbl{\f0\fswiss\fcharset0 Arial;}{\f1\froman Times;}}", splitting then gives
        ' "\f0\fswiss\fcharset0 Arial" and "\f1\froman Times;}}", and the last piece is then cut
        ' by 3 to remove ";}}".
        FontTable = FontTable.Substring(10)
        strSplitIt = Split(FontTable, ";}{")
        ReDim aFontData(UBound(strSplitIt))
        strSplitIt(UBound(strSplitIt)) = strSplitIt(UBound(strSplitIt)).Substring(0, strSplitIt(UBound(strSplitIt)).Length - 3)
        For lngIndex As Integer = 0 To UBound(strSplitIt)
            aFontData(lngIndex).FontName = ""
            aFontData(lngIndex).FontIndex = 0
            aFontData(lngIndex).Charset = 0
            aFontData(lngIndex).Family = "fnil"
            aFontData(lngIndex).RTF = "{" & strSplitIt(lngIndex) & ";}"

            ' "\f0\fswiss\fcharset0 Arial" splits into "f0", "fswiss" and "fcharset0 Arial", so
            ' the index is 0. The name is the text after the first space in the last part
            ' ("Arial", or "Times New Roman" with its spaces kept). The charset lies between
            ' "fcharset" and that space, here "0".
            strTmp = Split(strSplitIt(lngIndex).Substring(1), "\")
            aFontData(lngIndex).FontIndex = CInt(strTmp(0).Substring(1))
            lngSpace = strTmp.GetUpperBound(0)
            lngSpacePos = strTmp(lngSpace).IndexOf(" ")
            If lngSpacePos <> -1 Then
                aFontData(lngIndex).FontName = strTmp(lngSpace).Substring(lngSpacePos + 1)
                lngFCharset = strTmp(lngSpace).IndexOf("fcharset")
                If lngFCharset <> -1 Then
                    Try
                        ' A charset that is not numeric leaves 0.
                        aFontData(lngIndex).Charset = CInt(strTmp(lngSpace).Substring(lngFCharset + 8, lngSpacePos - (lngFCharset + 8)))
                    Catch ex As Exception
                        aFontData(lngIndex).Charset = 0
                    End Try
                End If
            End If

            ' The search covers the whole entry, including the font name. The checks run in this
            ' order, and the last one that matches wins; "fnil" stays when none matches.
            If strSplitIt(lngIndex).IndexOf("froman") <> -1 Then aFontData(lngIndex).Family = "froman"
            If strSplitIt(lngIndex).IndexOf("fswiss") <> -1 Then aFontData(lngIndex).Family = "fswiss"
            If strSplitIt(lngIndex).IndexOf("fmodern") <> -1 Then aFontData(lngIndex).Family = "fmodern"
            If strSplitIt(lngIndex).IndexOf("fscript") <> -1 Then aFontData(lngIndex).Family = "fscript"
            If strSplitIt(lngIndex).IndexOf("fdecor") <> -1 Then aFontData(lngIndex).Family = "fdecor"
            If strSplitIt(lngIndex).IndexOf("ftech") <> -1 Then aFontData(lngIndex).Family = "ftech"
            If strSplitIt(lngIndex).IndexOf("fbidi") <> -1 Then aFontData(lngIndex).Family = "fbidi"

        Next

        Return aFontData
    End Function


    ''' <summary>
    ''' Merges the fragment table into MainFontTable and returns the merged table; MainFontTable is
    ''' passed by value, so only the return carries the change. It also rewrites the fragment body
    ''' RTF by reference. With a single font, an \f reference is inserted before each "\fs": the
    ''' main table's index for that name, or else the fragment's own index.
    ''' </summary>
    Public Function AddFontsToMainFontTableAndUpdateRTF(ByVal MainFontTable As String, ByVal FontTable As String, ByRef RTF As String) As String
        Dim SplitFonts() As FontData
        Dim strIndex As String


        SplitFonts = SplitFontTable(FontTable)

        If SplitFonts.Length = 1 Then
            strIndex = FontIndexGivenFontName(SplitFonts(0).FontName, MainFontTable)
            If strIndex = "" Then strIndex = SplitFonts(0).FontIndex.ToString
            RTF = RTF.Replace("\fs", "\f" & strIndex & "\fs")

        End If

        For lngIndex As Integer = 0 To UBound(SplitFonts)
            strIndex = FontIndexGivenFontData(SplitFonts(lngIndex), MainFontTable)
            If strIndex = "" Then
                ' Adds the font to the local MainFontTable by reference and takes its
                ' counter-based index.
                strIndex = AddFontToFontTable(MainFontTable, SplitFonts(lngIndex))
            End If
            If (strIndex <> SplitFonts(lngIndex).FontIndex.ToString) Then
                'note:  early disclaimer RTF may only have replaced text and not have the original font table
                Try
                    ' The "<remap>" marker keeps a rewritten reference from being caught by a
                    ' later font's replacement. Without it, mapping 0 to 1 and then 1 to 2 would
                    ' turn an original \f0 into \f2. Matching on a trailing "\" or space keeps \f1
                    ' from touching \f10.
                    RTF = RTF.Replace("\f" & SplitFonts(lngIndex).FontIndex & "\", "\f<remap>" & strIndex & "\")
                    RTF = RTF.Replace("\f" & SplitFonts(lngIndex).FontIndex & " ", "\f<remap>" & strIndex & " ")
                Catch ex As Exception

                End Try

            End If
        Next
        ' With every remap done, the markers are removed, so "\f<remap>3 " ends as "\f3 ".
        RTF = RTF.Replace("\f<remap>", "\f")

        Return MainFontTable
    End Function


    ''' <summary>
    ''' The next automatically numbered font table entry will be \f20.
    ''' </summary>
    Public Sub ResetLastFontIndex()
        pLastFontIndex = 19
    End Sub


End Module
