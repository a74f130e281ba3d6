''' <summary>
''' Keeps a list of named color themes in an array, saves it to a Theme.data file in the user data
''' folder, and applies a chosen theme to the shared color settings. Load comes first: when the file
''' is missing it builds six preset themes and writes them out. It then reads the file back, splits
''' it on "::" plus a newline, and rebuilds each theme with ColorTheme.FromString. Add and OverWrite
''' change only the in-memory array; Save writes that array out again using each theme's ToString.
''' Setting CurrentTheme records the index in Preferences and copies every color's Hue, Sat and Lum
''' into GlobalVars.gThemeColors.
''' </summary>
Public Class ColorThemes

    ''' <summary>
    ''' Backing array for the themes; it can hold more slots than are in use, so lookups stop at
    ''' Count - 1 instead of the array bound.
    ''' </summary>
    Private mThemes() As ColorTheme
    ''' <summary>
    ''' Number of valid themes. Add and Load set it, and the name searches and Themes use it as
    ''' their upper limit.
    ''' </summary>
    Public Count As Integer = 0

    'the current theme index
    Private mCurrentTheme As Integer = -1

    ''' <summary>
    ''' Builds the six presets only so they can be written to disk. Load calls this when Theme.data
    ''' is missing, then reads the file back, which replaces this array.
    ''' </summary>
    Private Sub CreateDefaultThemes()
        Dim i As Integer

        'create themes
        ReDim mThemes(5)
        i = 0
        ' Each preset passes sixteen ThemeColor values in the order of Add's parameters: three
        ' borders, two controls, two dialog colors, four faces, the group color, then four text
        ' colors.
        mThemes(i) = New ColorTheme("Blue", True, _
                                    New ThemeColor(141, 1, 135), New ThemeColor(141, 239, 135), New ThemeColor(141, 200, 130), New ThemeColor(141, 240, 205), New ThemeColor(141, 240, 225), _
                                    New ThemeColor(144, 120, 230), New ThemeColor(141, 10, 230), New ThemeColor(141, 1, 215), New ThemeColor(141, 200, 215), New ThemeColor(141, 240, 230), New ThemeColor(141, 240, 225), _
                                    New ThemeColor(144, 120, 226), New ThemeColor(141, 200, 238), New ThemeColor(141, 1, 215), New ThemeColor(141, 1, 110), New ThemeColor(141, 239, 0))

        i = 1
        ' The dark variant repeats the light one's first argument but changes several entries, for
        ' example the dialog and group colors (144, 120, 230) become (144, 25, 167).
        mThemes(i) = New ColorTheme("Blue, Dark", True, _
                                    New ThemeColor(141, 100, 135), New ThemeColor(141, 239, 135), New ThemeColor(141, 200, 130), New ThemeColor(141, 239, 226), New ThemeColor(141, 239, 232), _
                                    New ThemeColor(144, 25, 167), New ThemeColor(141, 25, 175), New ThemeColor(141, 1, 215), New ThemeColor(141, 200, 215), New ThemeColor(141, 240, 230), New ThemeColor(141, 240, 225), _
                                    New ThemeColor(144, 25, 170), New ThemeColor(141, 239, 236), New ThemeColor(141, 1, 215), New ThemeColor(141, 1, 110), New ThemeColor(141, 239, 0))

        i = 2
        mThemes(i) = New ColorTheme("Orange", True, _
                                   New ThemeColor(30, 10, 160), New ThemeColor(30, 239, 160), New ThemeColor(30, 200, 130), New ThemeColor(30, 239, 226), New ThemeColor(30, 239, 232), _
                                   New ThemeColor(30, 25, 215), New ThemeColor(30, 25, 200), New ThemeColor(30, 1, 210), New ThemeColor(30, 200, 210), New ThemeColor(30, 240, 222), New ThemeColor(30, 240, 210), _
                                   New ThemeColor(30, 25, 209), New ThemeColor(30, 239, 236), New ThemeColor(30, 1, 215), New ThemeColor(30, 1, 110), New ThemeColor(30, 239, 0))

        i = 3
        mThemes(i) = New ColorTheme("Orange, Dark", True, _
                                    New ThemeColor(30, 10, 160), New ThemeColor(30, 239, 160), New ThemeColor(30, 200, 130), New ThemeColor(30, 239, 226), New ThemeColor(30, 239, 232), _
                                    New ThemeColor(30, 25, 167), New ThemeColor(30, 25, 175), New ThemeColor(30, 1, 210), New ThemeColor(30, 200, 210), New ThemeColor(30, 240, 222), New ThemeColor(30, 240, 210), _
                                    New ThemeColor(30, 25, 170), New ThemeColor(30, 239, 236), New ThemeColor(30, 1, 215), New ThemeColor(30, 1, 110), New ThemeColor(30, 239, 0))

        i = 4
        mThemes(i) = New ColorTheme("Purple", True, _
                                    New ThemeColor(183, 100, 135), New ThemeColor(183, 239, 135), New ThemeColor(183, 200, 130), New ThemeColor(183, 239, 226), New ThemeColor(183, 239, 232), _
                                    New ThemeColor(183, 110, 232), New ThemeColor(183, 25, 175), New ThemeColor(183, 1, 215), New ThemeColor(183, 200, 215), New ThemeColor(183, 240, 230), New ThemeColor(183, 240, 225), _
                                    New ThemeColor(183, 110, 225), New ThemeColor(183, 239, 237), New ThemeColor(183, 1, 215), New ThemeColor(183, 1, 110), New ThemeColor(183, 239, 0))

        i = 5
        mThemes(i) = New ColorTheme("Purple, Dark", True, _
                                    New ThemeColor(183, 100, 135), New ThemeColor(183, 239, 135), New ThemeColor(183, 200, 130), New ThemeColor(183, 239, 226), New ThemeColor(183, 239, 232), _
                                    New ThemeColor(183, 1, 160), New ThemeColor(183, 25, 175), New ThemeColor(183, 1, 215), New ThemeColor(183, 200, 215), New ThemeColor(183, 240, 230), New ThemeColor(183, 240, 225), _
                                    New ThemeColor(183, 1, 180), New ThemeColor(183, 239, 237), New ThemeColor(183, 1, 215), New ThemeColor(183, 1, 110), New ThemeColor(183, 239, 0))


        ' Set by hand because the presets are assigned directly instead of through Add.
        Count = 6

        ' Writes all six presets, so Load's next read of the file finds them.
        Call Save()

        'clear themes
        mThemes(0) = Nothing

    End Sub

    Public Sub Add(ByVal Name As String, ByVal IsPreset As Boolean, _
                   ByVal BorderDisabled As ThemeColor, ByVal BorderNormal As ThemeColor, ByVal BorderWithFocus As ThemeColor, ByVal ControlDown As ThemeColor, ByVal ControlHover As ThemeColor, _
                   ByVal DialogBackColor As ThemeColor, ByVal DialogBackColor2 As ThemeColor, ByVal FaceDisabled As ThemeColor, ByVal FaceDown As ThemeColor, ByVal FaceHover As ThemeColor, ByVal FaceNormal As ThemeColor, _
                   ByVal GroupBackColor As ThemeColor, ByVal TextBackColor As ThemeColor, ByVal TextBackColorDisabled As ThemeColor, ByVal TextDisabled As ThemeColor, ByVal TextNormal As ThemeColor)

        ' Grows the list by one. With Count at 6, Count becomes 7, idx is 6, and ReDim Preserve
        ' keeps slots 0 to 5 and adds slot 6.
        Count = Count + 1
        Dim idx As Integer = Count - 1
        ReDim Preserve mThemes(idx)
        ' The name is not checked against existing themes, so adding a duplicate leaves two
        ' entries, and the name searches find the first one.
        mThemes(idx) = New ColorTheme(Name, IsPreset, BorderDisabled, BorderNormal, BorderWithFocus, ControlDown, ControlHover, DialogBackColor, DialogBackColor2, FaceDisabled, FaceDown, FaceHover, FaceNormal, GroupBackColor, TextBackColor, TextBackColorDisabled, TextDisabled, TextNormal)

    End Sub

    ''' <summary>
    ''' Replaces the sixteen colors of the first theme whose name matches exactly. Name and IsPreset
    ''' stay as they were, and nothing happens if no name matches.
    ''' </summary>
    Public Sub OverWrite(ByVal Name As String, ByVal IsPreset As Boolean, _
                   ByVal BorderDisabled As ThemeColor, ByVal BorderNormal As ThemeColor, ByVal BorderWithFocus As ThemeColor, ByVal ControlDown As ThemeColor, ByVal ControlHover As ThemeColor, _
                   ByVal DialogBackColor As ThemeColor, ByVal DialogBackColor2 As ThemeColor, ByVal FaceDisabled As ThemeColor, ByVal FaceDown As ThemeColor, ByVal FaceHover As ThemeColor, ByVal FaceNormal As ThemeColor, _
                   ByVal GroupBackColor As ThemeColor, ByVal TextBackColor As ThemeColor, ByVal TextBackColorDisabled As ThemeColor, ByVal TextDisabled As ThemeColor, ByVal TextNormal As ThemeColor)

        Dim i As Integer
        For i = 0 To Count - 1
            ' This comparison is case-sensitive, unlike ThemeIndex, Exists and IsPreset, so "blue"
            ' matches "Blue" there but not here.
            If mThemes(i).Name = Name Then
                With mThemes(i)
                    .BorderDisabled = BorderDisabled
                    .BorderNormal = BorderNormal
                    .BorderWithFocus = BorderWithFocus
                    .ControlDown = ControlDown
                    .ControlHover = ControlHover
                    .DialogBackColor = DialogBackColor
                    .DialogBackColor2 = DialogBackColor2
                    .ButtonFaceDisabled = FaceDisabled
                    .ButtonFaceDown = FaceDown
                    .ButtonFaceHover = FaceHover
                    .ButtonFaceNormal = FaceNormal
                    .GroupBackColor = GroupBackColor
                    .TextBackColor = TextBackColor
                    .TextBackColorDisabled = TextBackColorDisabled
                    .TextDisabled = TextDisabled
                    .TextNormal = TextNormal
                End With
                ' Stops after the first match, so a later theme with the same name is left
                ' unchanged.
                Exit For
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Returns Nothing for any index outside 0 to Count - 1. With Count = 6, Themes(6) and
    ''' Themes(-1) both give Nothing.
    ''' </summary>
    Public Function Themes(ByVal Index As Integer) As ColorTheme
        If Index >= 0 And Index < Count Then
            Return mThemes(Index)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Rewrites the whole file from every array slot, not just the first Count. A separator goes
    ''' between entries but not after the last one, so Load's split gives exactly one part per
    ''' theme.
    ''' </summary>
    Public Sub Save()

        Try
            Dim sw As System.IO.StreamWriter
            Dim fi As System.IO.FileInfo

            fi = New System.IO.FileInfo(UserDataFolder() & "\Theme.data")
            If Not fi Is Nothing Then
                ' Removes the old file so only the current themes are left in it.
                If fi.Exists Then fi.Delete()
            End If

            sw = New System.IO.StreamWriter(UserDataFolder() & "\Theme.data")
            If Not sw Is Nothing Then
                Dim i As Integer
                For i = 0 To UBound(mThemes)
                    sw.Write(mThemes(i).ToString)
                    ' With UBound 5, the separator follows entries 0 to 4, and entry 5 ends the
                    ' file.
                    If i <> UBound(mThemes) Then sw.Write("::" & vbNewLine)
                Next

                sw.Close()
                sw = Nothing
            End If
        Catch ex As Exception
            MsgBox("An error occured while trying to save color theme data: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list from Theme.data and creates the file with the presets first when it is
    ''' absent.
    ''' </summary>
    Public Sub Load()

        Dim fi As New System.IO.FileInfo(UserDataFolder() & "\Theme.data")
        If Not fi.Exists Then
            Call CreateDefaultThemes()
        End If

        ' Opens the file unconditionally, because the branch above has just created it if it was
        ' missing.
        Dim sr As New System.IO.StreamReader(UserDataFolder() & "\Theme.data")
        If Not sr Is Nothing Then
            Try
            Dim s As String = sr.ReadToEnd()
            ' For an empty file the array is left unchanged, and Count below is taken from
            ' whatever it already holds.
            If Len(s) > 0 Then
                ' Splits on the same separator that Save writes, so a theme's ToString text must
                ' not contain "::" followed by a newline, or it would load as two themes.
                Dim Parts() As String = Split(s, "::" & vbNewLine)
                ' Makes one slot per part. Three parts give UBound 2 and slots 0 to 2.
                ReDim mThemes(UBound(Parts))
                For i As Integer = 0 To UBound(Parts)
                    mThemes(i) = New ColorTheme
                    mThemes(i).FromString(Parts(i))
                Next
            End If

            ' Count follows the array bound, so it includes every part that was read.
            Count = UBound(mThemes) + 1

            Finally
            sr.Close()
            sr = Nothing
            End Try
        End If
    End Sub

    'return theme index
    Public Function ThemeIndex(ByVal ThemeName As String) As Integer

        ' Case-insensitive search; "BLUE, DARK" finds "Blue, Dark" at index 1 in the preset list.
        ' Returns -1 when nothing matches.
        For i As Integer = 0 To Count - 1
            If mThemes(i).Name.ToLower = ThemeName.ToLower Then Return i
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Starts at -1, meaning no theme applied. Setting it stores any value, but colors change only
    ''' for an index below Count.
    ''' </summary>
    Public Property CurrentTheme() As Integer
        Get
            Return mCurrentTheme
        End Get
        Set(ByVal Value As Integer)
            mCurrentTheme = Value
            ' An out-of-range index such as -1 or Count is kept in the field, but Preferences and
            ' the colors are left as they were.
            If mCurrentTheme >= 0 And mCurrentTheme < Count Then
                ' Stores the index in Preferences so it can be applied again later.
                Preferences.iColorTheme = mCurrentTheme
                Dim v As ColorTheme
                Dim c As GlobalVars.ThemeColors
                With GlobalVars.gColorThemes
                    ' The colors come from the shared GlobalVars.gColorThemes list, not
                    ' necessarily from this instance.
                    v = .Themes(mCurrentTheme)
                    If Not v Is Nothing Then
                        c = GlobalVars.gThemeColors
                        With c
                            ' Each color is copied one component at a time, Hue, Sat and Lum, from
                            ' the theme into the shared color set.
                            .BorderDisabled.Hue = v.BorderDisabled.Hue
                            .BorderDisabled.Sat = v.BorderDisabled.Sat
                            .BorderDisabled.Lum = v.BorderDisabled.Lum
                            .BorderNormal.Hue = v.BorderNormal.Hue
                            .BorderNormal.Sat = v.BorderNormal.Sat
                            .BorderNormal.Lum = v.BorderNormal.Lum
                            .BorderWithFocus.Hue = v.BorderWithFocus.Hue
                            .BorderWithFocus.Sat = v.BorderWithFocus.Sat
                            .BorderWithFocus.Lum = v.BorderWithFocus.Lum
                            .ControlDown.Hue = v.ControlDown.Hue
                            .ControlDown.Sat = v.ControlDown.Sat
                            .ControlDown.Lum = v.ControlDown.Lum
                            .ControlHover.Hue = v.ControlHover.Hue
                            .ControlHover.Sat = v.ControlHover.Sat
                            .ControlHover.Lum = v.ControlHover.Lum
                            .DialogBackColor.Hue = v.DialogBackColor.Hue
                            .DialogBackColor.Sat = v.DialogBackColor.Sat
                            .DialogBackColor.Lum = v.DialogBackColor.Lum
                            .DialogBackColor2.Hue = v.DialogBackColor2.Hue
                            .DialogBackColor2.Sat = v.DialogBackColor2.Sat
                            .DialogBackColor2.Lum = v.DialogBackColor2.Lum
                            ' Here the names differ: the theme's ButtonFace colors go into the
                            ' Face fields of the shared set.
                            .FaceDisabled.Hue = v.ButtonFaceDisabled.Hue
                            .FaceDisabled.Sat = v.ButtonFaceDisabled.Sat
                            .FaceDisabled.Lum = v.ButtonFaceDisabled.Lum
                            .FaceDown.Hue = v.ButtonFaceDown.Hue
                            .FaceDown.Sat = v.ButtonFaceDown.Sat
                            .FaceDown.Lum = v.ButtonFaceDown.Lum
                            .FaceHover.Hue = v.ButtonFaceHover.Hue
                            .FaceHover.Sat = v.ButtonFaceHover.Sat
                            .FaceHover.Lum = v.ButtonFaceHover.Lum
                            .FaceNormal.Hue = v.ButtonFaceNormal.Hue
                            .FaceNormal.Sat = v.ButtonFaceNormal.Sat
                            .FaceNormal.Lum = v.ButtonFaceNormal.Lum
                            .GroupBackColor.Hue = v.GroupBackColor.Hue
                            .GroupBackColor.Sat = v.GroupBackColor.Sat
                            .GroupBackColor.Lum = v.GroupBackColor.Lum
                            .TextBackColor.Hue = v.TextBackColor.Hue
                            .TextBackColor.Sat = v.TextBackColor.Sat
                            .TextBackColor.Lum = v.TextBackColor.Lum
                            .TextBackColorDisabled.Hue = v.TextBackColorDisabled.Hue
                            .TextBackColorDisabled.Sat = v.TextBackColorDisabled.Sat
                            .TextBackColorDisabled.Lum = v.TextBackColorDisabled.Lum
                            .TextDisabled.Hue = v.TextDisabled.Hue
                            .TextDisabled.Sat = v.TextDisabled.Sat
                            .TextDisabled.Lum = v.TextDisabled.Lum
                            .TextNormal.Hue = v.TextNormal.Hue
                            .TextNormal.Sat = v.TextNormal.Sat
                            .TextNormal.Lum = v.TextNormal.Lum
                        End With
                    End If
                End With
            End If
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive check over the first Count themes; useful before Add, which does not reject
    ''' duplicate names.
    ''' </summary>
    Public Function Exists(ByVal Name As String) As Boolean

        For i As Integer = 0 To Count - 1
            If mThemes(i).Name.ToLower = Name.ToLower Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' True only when a theme with this name, ignoring case, also has its preset flag set. An
    ''' unknown name returns False, the same as a user theme.
    ''' </summary>
    Public Function IsPreset(ByVal Name As String) As Boolean

        For i As Integer = 0 To Count - 1
            If mThemes(i).Name.ToLower = Name.ToLower AndAlso mThemes(i).IsPreset Then Return True
        Next
        Return False

    End Function

End Class
