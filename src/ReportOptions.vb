''' <summary>
''' Holds the settings for a printed report (header font and title, scope, per-level item styles, a
''' contents block and page layout) and turns them into, and back from, a text of Key=Value lines
''' separated by vbNewLine. SaveString asks each nested object for its own lines, giving the four
''' item levels the prefixes Cabinet_, Drawer_, Folder_ and Item_, and then appends the top-level
''' keys. ReadFromString hands the whole text to each nested object, which scans every line for its
''' own keys, and then scans the text once more for the top-level keys. Unrecognised keys are
''' skipped, so settings missing from the text keep their current values, and when a key repeats,
''' the last line wins. Reset restores the same defaults that the field initializers and the
''' constructor set.
''' </summary>
Public Class ReportOptions
    Public HeaderFont As String = "Arial"
    Public HeaderFontSize As Single = 12
    Public ReportScope As ReportScopes = ReportScopes.All
    Public IncludeContents As Boolean = True
    Public Title As String = "NoteFiler Report"
    ''' <summary>
    ''' Restores the initializer defaults, including those of the nested objects; it relies on the
    ''' constructor having already created every ItemOptions element.
    ''' </summary>
    Public Sub Reset()
        HeaderFont = "Arial"
        HeaderFontSize = 12
        ReportScope = ReportScopes.All
        IncludeContents = True
        Title = "NoteFiler Report"
        ' The loop index is also the level passed to ItemConfig.Reset, which maps 0 to 3 onto
        ' indents 0, 0.15, 0.3 and 0.45, matching the constructor.
        For x As Integer = 0 To 3
            ItemOptions(x).Reset(x)
        Next
        ContentsOptions.Reset()
        PageLayout.Reset()
    End Sub

    ''' <summary>
    ''' Declares four elements, indexes 0 to 3, one per outline level. The elements stay Nothing
    ''' until the constructor fills them.
    ''' </summary>
    Public ItemOptions(3) As ItemConfig
    Public ContentsOptions As New ContentsConfig
    Public PageLayout As New PageAttributes
    ''' <summary>
    ''' Field initializers run before this body, so the array exists but is empty here. Each element
    ''' must be created before Reset, SaveString or ReadFromString touches it, and each deeper level
    ''' is indented 0.15 further.
    ''' </summary>
    Sub New()
        For x As Integer = 0 To 3
            ItemOptions(x) = New ItemConfig
        Next
        ItemOptions(0).Indent = 0
        ItemOptions(1).Indent = 0.15
        ItemOptions(2).Indent = 0.3
        ItemOptions(3).Indent = 0.45
    End Sub

    ''' <summary>
    ''' Section order is fixed but does not matter for reading, because ReadFromString finds each
    ''' key by name. Every line ends in vbNewLine, so the text ends with an empty line once it is
    ''' split.
    ''' </summary>
    Public Function SaveString() As String
        Dim s As String = ""
        s = ItemOptions(0).SaveString("Cabinet_")
        s &= ItemOptions(1).SaveString("Drawer_")
        s &= ItemOptions(2).SaveString("Folder_")
        s &= ItemOptions(3).SaveString("Item_")
        s &= ContentsOptions.SaveString
        s &= PageLayout.SaveString
        ' Singles, Booleans and enums use the default string conversion, so HeaderFontSize 12 is
        ' written as 12, IncludeContents as True and ReportScope as its number, for example 2 for
        ' CurrentSelectionWithChildren.
        s &= "HeaderFont=" & HeaderFont & vbNewLine
        s &= "HeaderFontSize=" & HeaderFontSize & vbNewLine
        s &= "ReportScope=" & ReportScope & vbNewLine
        s &= "IncludeContents=" & IncludeContents & vbNewLine
        s &= "Title=" & Title & vbNewLine
        Return s
    End Function
    Public Sub ReadFromString(ConfigText As String)
        ' An empty text leaves every current value in place rather than resetting anything.
        If ConfigText = "" Then Exit Sub
        ItemOptions(0).ReadFromString("Cabinet_", ConfigText)
        ItemOptions(1).ReadFromString("Drawer_", ConfigText)
        ItemOptions(2).ReadFromString("Folder_", ConfigText)
        ItemOptions(3).ReadFromString("Item_", ConfigText)
        ContentsOptions.ReadFromString(ConfigText)
        PageLayout.ReadFromString(ConfigText)
        ' Each line is split at "=" and only the first two pieces are used. The trailing empty
        ' line, and any line whose first piece is not a known key, match nothing and are ignored.
        Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
        Dim Config As String
        For Each Config In ConfigOptions
            Dim Info() As String = Split(Config, "=")
            If Info(0) = "HeaderFont" Then HeaderFont = Info(1)
            If Info(0) = "HeaderFontSize" Then HeaderFontSize = CSng(Info(1))
            If Info(0) = "ReportScope" Then
                ' Values above 1 are clamped to 1. A stored 2 (CurrentSelectionWithChildren)
                ' therefore comes back as 1 (CurrentSelection), while 0 stays All.
                Dim x As Integer = Info(1)
                If x > 1 Then x = 1
                ReportScope = CType(x, ReportScopes)
            End If
            ' The text is converted implicitly to Boolean, so the True or False that SaveString
            ' writes reads back to the same value.
            If Info(0) = "IncludeContents" Then IncludeContents = Info(1)
            If Info(0) = "Title" Then Title = Info(1)
        Next
    End Sub
    ''' <summary>
    ''' Keeps only a level count under the key TOC_Levels. ReportOptions has no field of this type,
    ''' so these values are not part of ReportOptions.SaveString.
    ''' </summary>
    Public Class TOCConfig
        ''' <summary>
        ''' Styling for one contents level. It is saved with the same prefixed key names as
        ''' ItemConfig but has no PageBreak.
        ''' </summary>
        Public Class TOCLevelInfo
            Public Font As String = "Arial"
            Public FontSize As Single = 10
            Public SpaceBefore As Single = 0
            Public SpaceAfter As Single = 0
            Public Indent As Single = 0
            Public Bold As Boolean = False
            Public Italic As Boolean = False
            Public Underline As Boolean = False
            ''' <summary>
            ''' Unlike ItemConfig.Reset, levels here count from 1. Levels 1 to 4 get indents 0,
            ''' 0.15, 0.3 and 0.45, and any other value, including the default 0, gets 0.
            ''' </summary>
            Public Sub Reset(Optional ByVal Level As Integer = 0)
                Font = "Arial"
                FontSize = 10
                SpaceBefore = 0
                SpaceAfter = 0
                Select Case Level
                    Case 1
                        Indent = 0
                    Case 2
                        Indent = 0.15
                    Case 3
                        Indent = 0.3
                    Case 4
                        Indent = 0.45
                    Case Else
                        Indent = 0
                End Select
                Bold = False
                Italic = False
                Underline = False
            End Sub

            Public Function SaveString(ByVal Prefix As String) As String
                Dim s As String = ""
                s &= Prefix & "FontName=" & Font & vbNewLine
                s &= Prefix & "FontSize=" & FontSize & vbNewLine
                ' Spacing and indent are written with two decimals, so 0.3 becomes 0.30, while the
                ' font size uses the plain conversion.
                s &= Prefix & "SpaceBefore=" & Format(SpaceBefore, "0.00") & vbNewLine
                s &= Prefix & "SpaceAfter=" & Format(SpaceAfter, "0.00") & vbNewLine
                s &= Prefix & "Indent=" & Format(Indent, "0.00") & vbNewLine
                s &= Prefix & "Bold=" & Bold & vbNewLine
                s &= Prefix & "Italic=" & Italic & vbNewLine
                s &= Prefix & "Underline=" & Underline & vbNewLine
                Return s
            End Function
            ''' <summary>
            ''' Keys must carry the same Prefix that was used when saving. Each value is converted
            ''' implicitly from text to the field's type, and a repeated key keeps its last value.
            ''' </summary>
            Public Sub ReadFromString(ByVal Prefix As String, ByVal ConfigText As String)
                Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
                Dim Config As String
                For Each Config In ConfigOptions
                    Dim Info() As String = Split(Config, "=")
                    If Info(0) = Prefix & "FontName" Then Font = Info(1)
                    If Info(0) = Prefix & "FontSize" Then FontSize = Info(1)
                    If Info(0) = Prefix & "SpaceBefore" Then SpaceBefore = Info(1)
                    If Info(0) = Prefix & "SpaceAfter" Then SpaceAfter = Info(1)
                    If Info(0) = Prefix & "Indent" Then Indent = Info(1)
                    If Info(0) = Prefix & "Bold" Then Bold = Info(1)
                    If Info(0) = Prefix & "Italic" Then Italic = Info(1)
                    If Info(0) = Prefix & "Underline" Then Underline = Info(1)
                Next
            End Sub
        End Class

        Public Levels As Integer = 0
        Public Sub Reset()
            Levels = 0
        End Sub
        Public Function SaveString() As String
            Dim s As String = ""
            s &= "TOC_Levels=" & Levels & vbNewLine
            Return s
        End Function
        Public Sub ReadFromString(ByVal ConfigText As String)
            Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
            Dim Config As String
            For Each Config In ConfigOptions
                Dim Info() As String = Split(Config, "=")
                If Info(0) = "TOC_Levels" Then Levels = Info(1)
            Next
        End Sub
    End Class
    ''' <summary>
    ''' Style for one outline level. ReportOptions keeps four of these in ItemOptions and saves each
    ''' under a caller-given prefix.
    ''' </summary>
    Public Class ItemConfig
        Public FontName As String = "Arial"
        Public FontSize As Single = 10
        Public Indent As Single = 0
        ''' <summary>
        ''' The spacing values live in private fields behind the SpaceBefore and SpaceAfter
        ''' properties, which pass values through unchanged. SaveString and ReadFromString read and
        ''' write these fields directly.
        ''' </summary>
        Private mSpaceBefore As Single = 0
        Private mSpaceAfter As Single = 0
        Public Bold As Boolean = True
        Public Italic As Boolean = False
        Public Underline As Boolean = False
        Public PageBreak As PageBreakOptions = PageBreakOptions.Never

        ''' <summary>
        ''' Stored in the text by number: Never is 0, Always is 1 and IfPriorHasContents is 2.
        ''' </summary>
        Public Enum PageBreakOptions
            Never
            Always
            IfPriorHasContents
        End Enum
        ''' <summary>
        ''' Levels 0 to 3 set the indent to 0, 0.15, 0.3 or 0.45. Any other level leaves Indent as
        ''' it was, since there is no Case Else.
        ''' </summary>
        Public Sub Reset(ByVal Level As Integer)
            FontName = "Arial"
            FontSize = 10
            Select Case Level
                Case 0
                    Indent = 0
                Case 1
                    Indent = 0.15
                Case 2
                    Indent = 0.3
                Case 3
                    Indent = 0.45
            End Select
            mSpaceBefore = 0
            mSpaceAfter = 0
            Bold = True
            Italic = False
            Underline = False
            PageBreak = PageBreakOptions.Never
        End Sub

        Public Property SpaceBefore() As Single
            Get
                Return mSpaceBefore
            End Get
            Set(ByVal Value As Single)
                mSpaceBefore = Value
            End Set
        End Property
        Public Property SpaceAfter() As Single
            Get
                Return mSpaceAfter
            End Get
            Set(ByVal Value As Single)
                mSpaceAfter = Value
            End Set
        End Property
        Public Function SaveString(ByVal Prefix As String) As String
            Dim s As String = ""
            s &= Prefix & "FontName=" & FontName & vbNewLine
            s &= Prefix & "FontSize=" & FontSize & vbNewLine
            s &= Prefix & "SpaceBefore=" & Format(mSpaceBefore, "0.00") & vbNewLine
            s &= Prefix & "SpaceAfter=" & Format(mSpaceAfter, "0.00") & vbNewLine
            s &= Prefix & "Indent=" & Format(Indent, "0.00") & vbNewLine
            s &= Prefix & "Bold=" & Bold & vbNewLine
            s &= Prefix & "Italic=" & Italic & vbNewLine
            s &= Prefix & "Underline=" & Underline & vbNewLine
            ' PageBreak is written as its number, for example Always as 1.
            s &= Prefix & "PageBreak=" & PageBreak & vbNewLine
            Return s
        End Function
        Public Sub ReadFromString(ByVal Prefix As String, ByVal ConfigText As String)
            Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
            Dim Config As String
            For Each Config In ConfigOptions
                Dim Info() As String = Split(Config, "=")
                If Info(0) = Prefix & "FontName" Then FontName = Info(1)
                If Info(0) = Prefix & "FontSize" Then FontSize = Info(1)
                If Info(0) = Prefix & "SpaceBefore" Then mSpaceBefore = Info(1)
                If Info(0) = Prefix & "SpaceAfter" Then mSpaceAfter = Info(1)
                If Info(0) = Prefix & "Indent" Then Indent = Info(1)
                If Info(0) = Prefix & "Bold" Then Bold = Info(1)
                If Info(0) = Prefix & "Italic" Then Italic = Info(1)
                If Info(0) = Prefix & "Underline" Then Underline = Info(1)
                If Info(0) = Prefix & "PageBreak" Then
                    ' CType converts the stored text to the enum. There is no Try here, unlike in
                    ' ContentsConfig, so text that cannot be converted raises an exception out of
                    ' ReadFromString.
                    PageBreak = CType(Info(1), PageBreakOptions)
                End If
            Next
        End Sub
    End Class
    ''' <summary>
    ''' The defaults describe an 8.5 by 11 page with margins of 1 at the top and bottom and 0.5 at
    ''' the sides, without mirrored margins or a gutter.
    ''' </summary>
    Public Class PageAttributes
        Public TopMargin As Single = 1
        Public BottomMargin As Single = 1
        Public LeftMargin As Single = 0.5
        Public RightMargin As Single = 0.5
        Public PageHeight As Single = 11
        Public PageWidth As Single = 8.5
        Public Gutter As Single = 0
        Public MirrorMargins As Boolean = False
        Public NumberPages As Boolean = True
        Public DatePages As Boolean = True
        Public Landscape As Boolean = False
        Public Sub Reset()
            TopMargin = 1
            BottomMargin = 1
            LeftMargin = 0.5
            RightMargin = 0.5
            PageHeight = 11
            PageWidth = 8.5
            Gutter = 0
            MirrorMargins = False
            NumberPages = True
            DatePages = True
            Landscape = False
        End Sub
        Public Function SaveString() As String
            Dim s As String = ""
            ' Margins and Gutter use the plain conversion, while height and width get two
            ' decimals, so the default width is written as 8.50.
            s &= "TopMargin=" & TopMargin & vbNewLine
            s &= "BottomMargin=" & BottomMargin & vbNewLine
            s &= "LeftMargin=" & LeftMargin & vbNewLine
            s &= "RightMargin=" & RightMargin & vbNewLine
            s &= "MirrorMargins=" & MirrorMargins & vbNewLine
            s &= "NumberPages=" & NumberPages & vbNewLine
            s &= "DatePages=" & DatePages & vbNewLine
            s &= "PageHeight=" & Format(PageHeight, "0.00") & vbNewLine
            s &= "PageWidth=" & Format(PageWidth, "0.00") & vbNewLine
            ' Landscape is saved under the key PageOrientation as True or False, and
            ' ReadFromString maps that key back to Landscape.
            s &= "PageOrientation=" & Landscape & vbNewLine
            s &= "Gutter=" & Gutter & vbNewLine
            Return s
        End Function
        Public Sub ReadFromString(ByVal ConfigText As String)
            Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
            Dim Config As String
            For Each Config In ConfigOptions
                Dim Info() As String = Split(Config, "=")
                If Info(0) = "TopMargin" Then TopMargin = Info(1)
                If Info(0) = "BottomMargin" Then BottomMargin = Info(1)
                If Info(0) = "LeftMargin" Then LeftMargin = Info(1)
                If Info(0) = "RightMargin" Then RightMargin = Info(1)
                If Info(0) = "MirrorMargins" Then MirrorMargins = Info(1)
                If Info(0) = "NumberPages" Then NumberPages = Info(1)
                If Info(0) = "DatePages" Then DatePages = Info(1)
                If Info(0) = "PageHeight" Then PageHeight = Info(1)
                If Info(0) = "PageWidth" Then PageWidth = Info(1)
                If Info(0) = "PageOrientation" Then Landscape = Info(1)
                If Info(0) = "Gutter" Then Gutter = Info(1)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Layout for the block that shows item contents. Several keys differ from the field names:
    ''' Contents_LineBefore is LineAbove, Contents_LineAfter is LineBelow, and
    ''' Contents_SpaceBeforeLine and Contents_SpaceAfterLine hold the body spacing. SaveString and
    ''' ReadFromString must therefore be changed together.
    ''' </summary>
    Public Class ContentsConfig
        Public FontName As String = "Arial"
        Public FontSize As Single = 10
        Public Indent As Single = 0.5
        Public LineAbove As Boolean = True
        Public LineBelow As Boolean = True
        Public SpaceBeforeBody As Single = 0.1
        Public SpaceAfterBody As Single = 0.1
        'Defines if Contents header and body are enforced to specifically selected font size
        Public EnforceOptions As FontEnforceOptions = FontEnforceOptions.DontEnforce
        Public Enum FontEnforceOptions
            DontEnforce
            EnforceFontSizeOnly
            EnforceFontNameAndSize
        End Enum
        Public Sub Reset()
            FontName = "Arial"
            FontSize = 10
            Indent = 0.5
            LineAbove = True
            LineBelow = True
            SpaceBeforeBody = 0.1
            SpaceAfterBody = 0.1
            EnforceOptions = FontEnforceOptions.DontEnforce
        End Sub
        Public Function SaveString() As String
            Dim s As String = ""
            s &= "Contents_FontName=" & FontName & vbNewLine
            s &= "Contents_FontSize=" & FontSize & vbNewLine
            s &= "Contents_Indent=" & Format(Indent, "0.00") & vbNewLine
            s &= "Contents_LineBefore=" & LineAbove & vbNewLine
            s &= "Contents_LineAfter=" & LineBelow & vbNewLine
            s &= "Contents_SpaceBeforeLine=" & SpaceBeforeBody & vbNewLine
            s &= "Contents_SpaceAfterLine=" & SpaceAfterBody & vbNewLine
            ' The whole EnforceOptions value is written as its number under
            ' Contents_EnforceFontSize, for example EnforceFontNameAndSize as 2.
            s &= "Contents_EnforceFontSize=" & EnforceOptions & vbNewLine
            Return s
        End Function
        Public Sub ReadFromString(ByVal ConfigText As String)
            Dim ConfigOptions() As String = Split(ConfigText, vbNewLine)
            Dim Config As String
            For Each Config In ConfigOptions
                Dim Info() As String = Split(Config, "=")
                If Info(0) = "Contents_FontName" Then FontName = Info(1)
                If Info(0) = "Contents_FontSize" Then FontSize = Info(1)
                If Info(0) = "Contents_Indent" Then Indent = Info(1)
                If Info(0) = "Contents_LineBefore" Then LineAbove = Info(1)
                If Info(0) = "Contents_LineAfter" Then LineBelow = Info(1)
                If Info(0) = "Contents_SpaceBeforeLine" Then SpaceBeforeBody = Info(1)
                If Info(0) = "Contents_SpaceAfterLine" Then SpaceAfterBody = Info(1)
                If Info(0) = "Contents_EnforceFontSize" Then
                    ' A value that cannot be converted falls back to DontEnforce instead of
                    ' stopping the read.
                    Try
                        EnforceOptions = CType(Info(1), FontEnforceOptions)
                    Catch ex As Exception
                        EnforceOptions = FontEnforceOptions.DontEnforce
                    End Try
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Saved as numbers. ReportOptions.ReadFromString clamps anything above 1, so a saved
    ''' CurrentSelectionWithChildren reads back as CurrentSelection.
    ''' </summary>
    Public Enum ReportScopes
        All
        CurrentSelection
        CurrentSelectionWithChildren
    End Enum
End Class
