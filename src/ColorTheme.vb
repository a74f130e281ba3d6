''' <summary>
''' Holds a named set of ThemeColor entries, each with Hue, Sat and Lum, and converts them to and
''' from line-based text in three formats. ToString and FromString form one pair. It uses
''' "Key=H,S,L" lines joined by vbCrLf, includes Name and IsPreset, and keys the button faces as
''' FaceDown, FaceHover and so on. Save and Restore form a second, file-based pair that leaves out
''' Name and IsPreset and uses TextBackground and TextBackgroundDisabled for the two text background
''' colours, so each pair reads the other's text only in part. SaveInCodeFormat writes each colour
''' as a Visual Basic declaration line and has no reader here. Both readers overwrite only the
''' entries whose keys they find, so every other entry keeps its field default or its earlier value.
''' </summary>
Public Class ColorTheme

    ''' <summary>
    ''' Builds one "Key=value" line per entry, each ending in vbCrLf, so the result always ends with
    ''' an empty trailing piece. A default theme, for example, starts with "Name=&lt;unknown&gt;"
    ''' and then "IsPreset=False". Every key here must match a Case label in FromString for a round
    ''' trip to restore that entry.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim result As String

        result = ""
        ' Name is written as it is, so a Name that contains "=" or vbCrLf will not read back
        ' intact through FromString.
        result = result + "Name" + "=" + Name + vbCrLf
        ' The & operator turns the Boolean into "True" or "False", and FromString converts that
        ' text back when it assigns it to IsPreset.
        result = result & "IsPreset" & "=" & IsPreset & vbCrLf
        With Me.BorderDisabled
            result = result & "BorderDisabled" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.BorderNormal
            result = result & "BorderNormal" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.BorderWithFocus
            result = result & "BorderWithFocus" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.ControlDown
            result = result & "ControlDown" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.ControlHover
            result = result & "ControlHover" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.DialogBackColor
            result = result & "DialogBackColor" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.DialogBackColor2
            result = result & "DialogBackColor2" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        ' The ButtonFace fields are written under the shorter keys FaceDisabled, FaceDown,
        ' FaceHover and FaceNormal, the same keys FromString, Save and Restore use.
        With Me.ButtonFaceDisabled
            result = result & "FaceDisabled" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.ButtonFaceDown
            result = result & "FaceDown" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.ButtonFaceHover
            result = result & "FaceHover" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.ButtonFaceNormal
            result = result & "FaceNormal" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.GroupBackColor
            result = result & "GroupBackColor" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.TextBackColor
            result = result & "TextBackColor" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.TextBackColorDisabled
            result = result & "TextBackColorDisabled" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.TextDisabled
            result = result & "TextDisabled" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With
        With Me.TextNormal
            result = result & "TextNormal" & "=" & .Hue & "," & .Sat & "," & .Lum & vbCrLf
        End With

        Return result
    End Function
    ''' <summary>
    ''' Reads text in the ToString format into this instance. Lines are matched by key in any order,
    ''' and a key that appears twice keeps its later value. An unknown key or a blank line, such as
    ''' the empty piece after the final vbCrLf, matches no Case and is skipped, and entries that are
    ''' not mentioned keep their current values.
    ''' </summary>
    Public Sub FromString(Text As String)
        Dim parts() As String
        Dim assignment() As String
        Dim value() As String
        Dim Index As Integer

        ' Lines must be separated by the full vbCrLf pair. With bare line feeds the whole text
        ' becomes a single piece, and only its first key can match.
        parts = Split(Text, vbCrLf)
        ' Split on an empty Text returns one empty piece, so the loop still runs once and changes
        ' nothing.
        For Index = 0 To UBound(parts)
            assignment = Split(parts(Index), "=")
            ' Padding to two elements lets a line without "=" pass without an index error, with
            ' assignment(1) left as Nothing. It also drops anything after a second "=": "Name=a=b"
            ' sets Name to "a".
            ReDim Preserve assignment(1)
            ' The value part is split on commas for every line, including the Name and IsPreset
            ' lines, where the pieces go unused.
            value = Split(assignment(1), ",")
            ' Padding to three elements lets a colour line with fewer than three numbers reach the
            ' assignments below without an index error. Any numbers after the third are dropped.
            ReDim Preserve value(2)
            ' Keys are compared as whole strings, so a line written as "Name = x", with spaces
            ' around "=", matches nothing.
            Select Case assignment(0)
                Case "Name"
                    ' Name takes the whole text after the first "=", commas included, because it
                    ' reads assignment(1) rather than the split value.
                    Name = assignment(1)
                Case "IsPreset"
                    ' Assigning the text to the Boolean field converts the "True" or "False" that
                    ' ToString wrote.
                    IsPreset = assignment(1)
                Case "FaceDown"
                    With Me.ButtonFaceDown
                        ' Each line is applied as soon as it is read. If a later line fails, the
                        ' entries set by earlier lines stay changed.
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceHover"
                    With Me.ButtonFaceHover
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceNormal"
                    With Me.ButtonFaceNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceDisabled"
                    With Me.ButtonFaceDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderNormal"
                    With Me.BorderNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderDisabled"
                    With Me.BorderDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderWithFocus"
                    With Me.BorderWithFocus
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextNormal"
                    With Me.TextNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextDisabled"
                    With Me.TextDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextBackColor"
                    With Me.TextBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextBackColorDisabled"
                    With Me.TextBackColorDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "DialogBackColor"
                    With Me.DialogBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "DialogBackColor2"
                    With Me.DialogBackColor2
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "GroupBackColor"
                    With Me.GroupBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "ControlDown"
                    With Me.ControlDown
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "ControlHover"
                    With Me.ControlHover
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
            End Select
        Next Index
    End Sub

    ''' <summary>
    ''' Leaves every field at the defaults set by the field initialisers at the end of the class.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Copies Hue, Sat and Lum from each argument into this theme's own ThemeColor fields instead
    ''' of storing the arguments, so later changes to the passed objects do not reach the theme. The
    ''' Face parameters fill the ButtonFace fields. ToolbarFace and ToolbarFaceDisabled are not
    ''' parameters and keep their defaults.
    ''' </summary>
    Sub New(Name As String, IsPreset As Boolean,
              BorderDisabled As ThemeColor, BorderNormal As ThemeColor, BorderWithFocus As ThemeColor,
              ControlDown As ThemeColor, ControlHover As ThemeColor,
              DialogBackColor As ThemeColor, DialogBackColor2 As ThemeColor,
              FaceDisabled As ThemeColor, FaceDown As ThemeColor, FaceHover As ThemeColor, FaceNormal As ThemeColor,
              GroupBackColor As ThemeColor,
              TextBackColor As ThemeColor, TextBackColorDisabled As ThemeColor,
              TextDisabled As ThemeColor, TextNormal As ThemeColor)

        Me.Name = Name
        Me.IsPreset = IsPreset

        ' Writing into these fields relies on the field initialisers having already created each
        ' ThemeColor, which happens before the constructor body runs. An argument of Nothing fails
        ' at its first .Hue read, after the fields copied before it have been set.
        Me.BorderDisabled.Hue = BorderDisabled.Hue
        Me.BorderDisabled.Sat = BorderDisabled.Sat
        Me.BorderDisabled.Lum = BorderDisabled.Lum

        Me.BorderNormal.Hue = BorderNormal.Hue
        Me.BorderNormal.Sat = BorderNormal.Sat
        Me.BorderNormal.Lum = BorderNormal.Lum

        Me.BorderWithFocus.Hue = BorderWithFocus.Hue
        Me.BorderWithFocus.Sat = BorderWithFocus.Sat
        Me.BorderWithFocus.Lum = BorderWithFocus.Lum

        Me.ControlDown.Hue = ControlDown.Hue
        Me.ControlDown.Sat = ControlDown.Sat
        Me.ControlDown.Lum = ControlDown.Lum

        Me.ControlHover.Hue = ControlHover.Hue
        Me.ControlHover.Sat = ControlHover.Sat
        Me.ControlHover.Lum = ControlHover.Lum

        Me.DialogBackColor.Hue = DialogBackColor.Hue
        Me.DialogBackColor.Sat = DialogBackColor.Sat
        Me.DialogBackColor.Lum = DialogBackColor.Lum

        Me.DialogBackColor2.Hue = DialogBackColor2.Hue
        Me.DialogBackColor2.Sat = DialogBackColor2.Sat
        Me.DialogBackColor2.Lum = DialogBackColor2.Lum

        ' The FaceDisabled parameter fills ButtonFaceDisabled, and the three Face parameters that
        ' follow fill their ButtonFace fields the same way.
        Me.ButtonFaceDisabled.Hue = FaceDisabled.Hue
        Me.ButtonFaceDisabled.Sat = FaceDisabled.Sat
        Me.ButtonFaceDisabled.Lum = FaceDisabled.Lum

        Me.ButtonFaceDown.Hue = FaceDown.Hue
        Me.ButtonFaceDown.Sat = FaceDown.Sat
        Me.ButtonFaceDown.Lum = FaceDown.Lum

        Me.ButtonFaceHover.Hue = FaceHover.Hue
        Me.ButtonFaceHover.Sat = FaceHover.Sat
        Me.ButtonFaceHover.Lum = FaceHover.Lum

        Me.ButtonFaceNormal.Hue = FaceNormal.Hue
        Me.ButtonFaceNormal.Sat = FaceNormal.Sat
        Me.ButtonFaceNormal.Lum = FaceNormal.Lum

        Me.GroupBackColor.Hue = GroupBackColor.Hue
        Me.GroupBackColor.Sat = GroupBackColor.Sat
        Me.GroupBackColor.Lum = GroupBackColor.Lum

        Me.TextBackColor.Hue = TextBackColor.Hue
        Me.TextBackColor.Sat = TextBackColor.Sat
        Me.TextBackColor.Lum = TextBackColor.Lum

        Me.TextBackColorDisabled.Hue = TextBackColorDisabled.Hue
        Me.TextBackColorDisabled.Sat = TextBackColorDisabled.Sat
        Me.TextBackColorDisabled.Lum = TextBackColorDisabled.Lum

        Me.TextDisabled.Hue = TextDisabled.Hue
        Me.TextDisabled.Sat = TextDisabled.Sat
        Me.TextDisabled.Lum = TextDisabled.Lum

        Me.TextNormal.Hue = TextNormal.Hue
        Me.TextNormal.Sat = TextNormal.Sat
        Me.TextNormal.Lum = TextNormal.Lum

    End Sub

    ''' <summary>
    ''' Writes each colour as a line of Visual Basic of the form "Public FaceDown As New
    ''' ThemeColor(Hue,Sat,Lum)". The names follow the Save keys, such as FaceDown and
    ''' TextBackground, rather than the field names of this class. Name, IsPreset and the two
    ''' toolbar colours are not written.
    ''' </summary>
    Public Sub SaveInCodeFormat(File As String)
        Dim tw As System.IO.StreamWriter

        ' StreamWriter with a path creates the file or replaces its contents. Close at the end
        ' flushes the buffered lines to the file.
        tw = New System.IO.StreamWriter(File)
        With Me.ButtonFaceDown
            tw.WriteLine("Public FaceDown As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.ButtonFaceHover
            tw.WriteLine("Public FaceHover As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.ButtonFaceNormal
            tw.WriteLine("Public FaceNormal As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.ButtonFaceDisabled
            tw.WriteLine("Public FaceDisabled As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.BorderNormal
            tw.WriteLine("Public BorderNormal As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.BorderDisabled
            tw.WriteLine("Public BorderDisabled As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.BorderWithFocus
            tw.WriteLine("Public BorderWithFocus As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.TextNormal
            tw.WriteLine("Public TextNormal As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.TextDisabled
            tw.WriteLine("Public TextDisabled As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.TextBackColor
            ' TextBackColor is written as TextBackground, and TextBackColorDisabled as
            ' TextBackgroundDisabled, matching Save rather than ToString.
            tw.WriteLine("Public TextBackground As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.TextBackColorDisabled
            tw.WriteLine("Public TextBackgroundDisabled As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.DialogBackColor
            tw.WriteLine("Public DialogBackColor As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.DialogBackColor2
            tw.WriteLine("Public DialogBackColor2 As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.GroupBackColor
            tw.WriteLine("Public GroupBackColor As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.ControlDown
            tw.WriteLine("Public ControlDown As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        With Me.ControlHover
            tw.WriteLine("Public ControlHover As New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
        End With
        tw.Close()
        tw = Nothing

    End Sub
    ''' <summary>
    ''' Writes one "Key=H,S,L" line per colour and no Name or IsPreset line, so the file holds only
    ''' colours. Restore reads back exactly these keys.
    ''' </summary>
    Public Sub Save(File As String)
        '  Used to save user changes back to their profile.
        Dim tw As System.IO.StreamWriter

        ' The target file is created or overwritten, never appended to.
        tw = New System.IO.StreamWriter(File)
        With Me.ButtonFaceDown
            tw.WriteLine("FaceDown=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.ButtonFaceHover
            tw.WriteLine("FaceHover=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.ButtonFaceNormal
            tw.WriteLine("FaceNormal=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.ButtonFaceDisabled
            tw.WriteLine("FaceDisabled=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.BorderNormal
            tw.WriteLine("BorderNormal=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.BorderDisabled
            tw.WriteLine("BorderDisabled=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.BorderWithFocus
            tw.WriteLine("BorderWithFocus=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.TextNormal
            tw.WriteLine("TextNormal=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.TextDisabled
            tw.WriteLine("TextDisabled=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        ' FromString does not recognise the TextBackground and TextBackgroundDisabled keys written
        ' here, but Restore does.
        With Me.TextBackColor
            tw.WriteLine("TextBackground=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.TextBackColorDisabled
            tw.WriteLine("TextBackgroundDisabled=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.DialogBackColor
            tw.WriteLine("DialogBackColor=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.DialogBackColor2
            tw.WriteLine("DialogBackColor2=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.GroupBackColor
            tw.WriteLine("GroupBackColor=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.ControlDown
            tw.WriteLine("ControlDown=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        With Me.ControlHover
            tw.WriteLine("ControlHover=" & .Hue & "," & .Sat & "," & .Lum)
        End With
        tw.Close()
        tw = Nothing

    End Sub
    ''' <summary>
    ''' Reads a file in the Save format one line at a time until EndOfStream and updates only the
    ''' colours whose keys appear. Name and IsPreset lines, blank lines and unknown keys fall
    ''' through the Select and change nothing, and an empty file leaves the theme as it was.
    ''' </summary>
    Public Sub Restore(File As String)
        Dim tr As System.IO.StreamReader
        Dim assignment() As String
        Dim value() As String
        Dim Text As String

        tr = New System.IO.StreamReader(File)
        Do While Not tr.EndOfStream
            Text = tr.ReadLine()
            ' As in FromString, padding to two elements keeps blank lines and lines without "="
            ' from failing on assignment(1).
            assignment = Split(Text, "=")
            ReDim Preserve assignment(1)
            ' Unlike in FromString, value is not padded here, so each recognised key must have all
            ' three comma-separated parts in the file. Save always writes three.
            value = Split(assignment(1), ",")
            Select Case assignment(0)
                Case "FaceDown"
                    With Me.ButtonFaceDown
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceHover"
                    With Me.ButtonFaceHover
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceNormal"
                    With Me.ButtonFaceNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "FaceDisabled"
                    With Me.ButtonFaceDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderNormal"
                    With Me.BorderNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderDisabled"
                    With Me.BorderDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "BorderWithFocus"
                    With Me.BorderWithFocus
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextNormal"
                    With Me.TextNormal
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextDisabled"
                    With Me.TextDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                ' TextBackground is the Save key for the TextBackColor field, and
                ' TextBackgroundDisabled below is the key for TextBackColorDisabled.
                Case "TextBackground"
                    With Me.TextBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "TextBackgroundDisabled"
                    With Me.TextBackColorDisabled
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "DialogBackColor"
                    With Me.DialogBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "DialogBackColor2"
                    With Me.DialogBackColor2
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "GroupBackColor"
                    With Me.GroupBackColor
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "ControlDown"
                    With Me.ControlDown
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
                Case "ControlHover"
                    With Me.ControlHover
                        .Hue = value(0)
                        .Sat = value(1)
                        .Lum = value(2)
                    End With
            End Select
        Loop
        ' Closing releases the file once every line has been read.
        tr.Close()
        tr = Nothing

    End Sub
    ''' <summary>
    ''' These defaults apply to a theme built with the empty constructor and to any entry that a
    ''' reader does not find in its input. Name stays "&lt;unknown&gt;" until FromString or the full
    ''' constructor sets it.
    ''' </summary>
    Public Name As String = "<unknown>"
    Public IsPreset As Boolean = False
    Public ButtonFaceDisabled As New ThemeColor(141, 1, 230)
    Public ButtonFaceDown As New ThemeColor(141, 200, 210)
    Public ButtonFaceHover As New ThemeColor(141, 200, 230)
    Public ButtonFaceNormal As New ThemeColor(141, 200, 228)
    Public BorderDisabled As New ThemeColor(160, 1, 159)
    Public BorderNormal As New ThemeColor(141, 200, 130)
    Public BorderWithFocus As New ThemeColor(141, 200, 130)
    Public ControlDown As New ThemeColor(141, 200, 235)
    Public ControlHover As New ThemeColor(141, 200, 239)
    Public TextNormal As New ThemeColor(141, 200, 65)
    Public TextDisabled As New ThemeColor(141, 1, 65)
    Public TextBackColor As New ThemeColor(141, 200, 239)
    Public TextBackColorDisabled As New ThemeColor(141, 1, 230)
    Public DialogBackColor As New ThemeColor(141, 200, 231)
    Public DialogBackColor2 As New ThemeColor(141, 200, 231)
    Public GroupBackColor As New ThemeColor(141, 200, 229)
    ''' <summary>
    ''' The two toolbar colours are not set by the full constructor and are not written or read by
    ''' ToString, FromString, Save, Restore or SaveInCodeFormat. They keep these defaults unless
    ''' other code assigns them.
    ''' </summary>
    Public ToolbarFace As New ThemeColor(141, 200, 227)
    Public ToolbarFaceDisabled As New ThemeColor(141, 1, 230)
End Class
