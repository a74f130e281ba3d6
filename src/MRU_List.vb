Option Strict On
Option Explicit On

''' <summary>
''' Keeps up to nine recent files, newest first, in slots 0 to 8. Filled entries are packed at
''' the front, so the first empty FullPath ends the list. Entry objects are created only in New
''' and afterwards only moved between slots.
''' </summary>
Public Class MRU_List
    Public Delegate Sub SaveRecentFilesEventHandler()
    ''' <summary>
    ''' Raised only by Add; Clear, Remove, Path and LoadFromPreferencesString change the list
    ''' without raising it.
    ''' </summary>
    Public Event SaveRecentFiles As SaveRecentFilesEventHandler

    ''' <summary>
    ''' An upper bound of 9 gives ten slots; slot 9 is scratch space for moving entries and is
    ''' never shown, counted or saved.
    ''' </summary>
    Private mList(9) As MRU_Data

    ''' <summary>
    ''' One entry. An empty FullPath marks the slot as unused; the other fields are derived from
    ''' FullPath.
    ''' </summary>
    Private Class MRU_Data
        Friend MenuText As String
        Friend FullPath As String
        Friend ShortPath As String
        Friend NameOnly As String

        Public Sub New()
            MenuText = ""
            FullPath = ""
            ShortPath = ""
            NameOnly = ""
        End Sub

        ''' <summary>
        ''' Index is the zero-based slot; the caption shows Index + 1 after "&amp;", which marks
        ''' that digit as the menu access key. Index 0 with ShortPath "notes.fil" gives "&amp;1
        ''' notes.fil".
        ''' </summary>
        Public Sub Update(ByVal Index As Integer)
            NameOnly = ExtractNameOnly(FullPath)

            ' for now we'll use a 40 char limit for menu items
            ' we could make this variable, or extend it so the user
            ' can set the length to be used
            ShortPath = AbbreviatePath(FullPath, 40, Preferences.iDefaultFolder)
            MenuText = "&" & CStr(Index + 1) & " " & ShortPath

        End Sub

        ''' <summary>
        ''' Renumbers after entries move, without recomputing ShortPath. It runs for unused
        ''' slots too, so an empty slot gets a caption such as "&amp;9 " rather than "".
        ''' </summary>
        Public Sub UpdateMenuText(ByVal Index As Integer)

            MenuText = "&" & CStr(Index + 1) & " " & ShortPath

        End Sub

        Public Sub Clear()
            MenuText = ""
            FullPath = ""
            NameOnly = ""
            ShortPath = ""
        End Sub

        ''' <summary>
        ''' Text after the last "\", else after the last ":", else the whole path:
        ''' "C:\Notes\a.fil" and "C:a.fil" both give "a.fil"; "" stays "".
        ''' </summary>
        Private Function ExtractNameOnly(ByVal Path As String) As String
            Dim Pos As Integer

            NameOnly = Path
            If Path <> "" Then
                Pos = InStrRev(Path, "\")

                If Pos > 0 Then
                    ExtractNameOnly = Mid$(Path, Pos + 1)
                Else
                    Pos = InStrRev(Path, ":")
                    If Pos > 0 Then
                        ExtractNameOnly = Mid$(Path, Pos + 1)
                    Else
                        ExtractNameOnly = Path
                    End If
                End If
            Else
                ExtractNameOnly = ""
            End If
        End Function

        ''' <summary>
        ''' Returns Path untouched when it is shorter than MaxLength, otherwise a shortened form
        ''' marked with "...".
        ''' </summary>
        Private Function AbbreviatePath(ByVal Path As String, ByVal MaxLength As Integer, _
                               Optional ByVal DefaultPath As String = "") As String

            ' A standalone function for converting pathnames into shorter versions for
            ' use in captions, menu items, etc.
            ' DefaultPath (if provided) is a string the function looks for as the beginning of
            ' Path; if it exists, then it is dropped.

            Dim Disp As String
            Dim NamePart As String

            ' First, if the default path is a part of the path, then remove it so we
            ' will get a shorter pathname for display in the caption.
            ' One can also argue that when they chose "Open" from the menu and the dialog box came
            ' up, they were likely already in the right folder and just needed to look for the file
            ' So all we need to show is the filename.

            '*
            '* Start with some special cases
            '*
            If DefaultPath <> "" Then
                ' The prefix is matched ignoring case and cut as plain text, so a separator
                ' after it stays: DefaultPath "C:\Notes" turns "C:\Notes\a.fil" into "\a.fil".
                If LCase$(DefaultPath) = LCase$(Left$(Path, Len(DefaultPath))) Then
                    Path = Mid$(Path, Len(DefaultPath) + 1)
                End If
            End If
            ' Only strictly shorter paths return here; a path of exactly MaxLength characters
            ' still goes through the shortening below.
            If Len(Path) < MaxLength Then
                '* The pathname is already less than the max length
                '* there is nothing to do here.
                AbbreviatePath = Path
                Exit Function
            End If
            ' A drive root such as "C:\" is kept whole in Disp and is always shown.
            If Mid$(Path, 2, 2) = ":\" Then
                Disp = Left$(Path, 3)
                Path = Mid$(Path, 4)
            Else
                Disp = ""
            End If

            Dim nPos As Integer
            Dim RemLen As Integer
            nPos = InStrRev(Path, "\")
            ' The split happens only when a drive root was found and a backslash remains.
            ' NamePart keeps its leading "\": after "C:\", "Users\Notes\x.fil" splits into
            ' "\x.fil" and "Users\Notes".
            If nPos > 0 And Disp <> "" Then
                ' we can split the path into the 'path' part and the 'name'
                ' part and abbreviate the path part

                ' First isolate the name part
                NamePart = Right$(Path, Len(Path) - nPos + 1)
                Path = Left$(Path, nPos - 1)

                If Len(NamePart) + Len(Disp) > MaxLength Then
                    '* The NamePart of the path is too long to display.
                    '* Abbreviate it, too
                    RemLen = MaxLength - (Len(Disp) + 3)
                    ' When the name alone is too long, the folder part is dropped. With
                    ' MaxLength 40 and Disp "C:\", RemLen is 34 and the name becomes 31
                    ' characters plus "...".
                    Path = ""
                    NamePart = Left$(NamePart, RemLen - 3)
                    NamePart = NamePart & "..."
                Else
                    ' With MaxLength 40, Disp "C:\" and NamePart "\report.fil" (11
                    ' characters), RemLen is 23, so "..." plus the last 23 folder characters
                    ' fills exactly 40.
                    RemLen = MaxLength - (Len(NamePart) + Len(Disp) + 3)
                    '* RemLen now has the length of what we are allowed to display
                    '* for the "Path" part of the path.
                    If RemLen >= 1 Then
                        Path = "..." & Right$(Path, RemLen)
                    Else
                        Path = "..."
                        NamePart = "\..." & Right$(NamePart, MaxLength - (Len(Disp) + 7))
                    End If
                End If
            Else
                '* The path does not contain either a disp or a \ in
                '* the path.  Since we don't really know what might be
                '* displayed, simply abbreviate the whole path
                NamePart = Path
                Path = ""

                ' Here nPos is the first backslash, not the last. Text of MaxLength characters
                ' or fewer is left as it is.
                nPos = InStr(NamePart, "\")

                If Len(NamePart) > MaxLength Then
                    If nPos > 0 Then
                        '* There is no Disp, but there are directories
                        '* get rid of them
                        If Len(NamePart) - nPos > MaxLength Then
                            '* check to see if the characters after
                            '* the first backslash are more than
                            ' the maximum (minus ...\...)
                            '* then 'discard' everything before it
                            NamePart = Mid$(NamePart, nPos + 1)
                            ' Keeps the start of the text after the first backslash. MaxLength
                            ' - 7 characters plus "...\" and "..." gives 33 + 7 = 40 for
                            ' MaxLength 40.
                            NamePart = Left$(NamePart, MaxLength - 7)
                            NamePart = "...\" & NamePart & "..."
                        Else
                            '* get rid of part of the path between the first backslash
                            '* and the last.  It will all wind up in the NamePart
                            '* where we will truncate it in the next step
                            Path = Left$(NamePart, nPos - 1)
                            NamePart = Mid$(NamePart, nPos + 1)
                            ' The folder before the first backslash is cut so the total fits.
                            ' A 45-character text with its first "\" at position 10 leaves a
                            ' 35-character name and a 9-character folder cut to 1, giving 1 +
                            ' 4 + 35 = 40.
                            Path = Left$(Path, Math.Max(0, MaxLength - (Len(NamePart) + 4))) & "...\"
                        End If
                    ElseIf nPos = 0 Then
                        '* There is no Disp, and there is no \ in the path.
                        '* truncate the thing if it is too long
                        NamePart = Left$(NamePart, MaxLength - 3) & "..."
                    End If
                End If
            End If
            AbbreviatePath = Disp & Path & NamePart

        End Function

    End Class

    ''' <summary>
    ''' Slot 9 stays Nothing until Remove or InsertAtFront first uses it.
    ''' </summary>
    Public Sub New()
        Dim i As Integer

        For i = 0 To 8
            mList(i) = New MRU_Data()
        Next

    End Sub

    Public Sub Clear()
        Dim i As Integer

        For i = 0 To 8
            ' Entries are emptied in place, and no event is raised.
            mList(i).Clear()
        Next

    End Sub

    Public Function Count() As Integer
        Dim i As Integer

        For i = 0 To 8
            ' The first empty path ends the count, so anything after a gap is ignored; a
            ' result of 9 means the list is full.
            If mList(i).FullPath = "" Then
                Return i
            End If
        Next i
        Return 9
    End Function

    Default Public ReadOnly Property MenuText(ByVal Index As Integer) As String
        Get
            If Index >= 0 And Index <= 8 Then
                ' Out-of-range indexes give "" instead of throwing.
                MenuText = mList(Index).MenuText
            Else
                MenuText = ""
            End If
        End Get
    End Property

    Public Property Path(ByVal Index As Integer) As String
        Get
            If Index >= 0 And Index <= 8 Then
                Path = mList(Index).FullPath
            Else
                Path = ""
            End If
        End Get
        Set(ByVal value As String)
            If Index >= 0 And Index <= 8 Then
                ' Only FullPath is set, so NameOnly, ShortPath and MenuText keep their old
                ' values. Setting "" here cuts Count at this slot.
                mList(Index).FullPath = value
            End If
        End Set
    End Property

    Public Sub LoadFromPreferencesString(ByVal PrefsString As String)
        Dim MRU() As String
        Dim j As Integer

        ' Clearing first keeps entries from an earlier load from surviving a shorter string.
        Call Clear()
        If PrefsString = "" Then Exit Sub

        ' Paths are tab-separated, as written by PreferencesString.
        MRU = Split(PrefsString, vbTab)
        ' Fields past the ninth are dropped, so twelve fields load the first nine.
        If UBound(MRU) > 8 Then ReDim Preserve MRU(0 To 8)
        For j = 0 To UBound(MRU)
            ' Loading stops at the first empty field: "a" & vbTab & vbTab & "b" loads only
            ' "a". Duplicates are kept as given.
            If MRU(j) = "" Then Exit For
            mList(j).FullPath = MRU(j)
            mList(j).Update(j)
        Next j

    End Sub

    Private Function FileNameOnly(ByVal Path As String) As String
        Dim Pos As Integer

        FileNameOnly = Path

        If Path <> "" Then
            Pos = InStrRev(Path, "\")

            If Pos > 0 Then
                FileNameOnly = Mid$(Path, Pos + 1)
            Else
                Pos = InStrRev(Path, ":")
                If Pos > 0 Then
                    FileNameOnly = Mid$(Path, Pos + 1)
                Else
                    FileNameOnly = Path
                End If
            End If
        Else
            FileNameOnly = ""
        End If
    End Function

    Public Function PreferencesString() As String
        Dim sString As String
        Dim Index As Integer
        Dim iCount As Integer

        iCount = Me.Count() ' determine current group of MRUs
        sString = ""
        If iCount > 0 Then
            ' Only the first Count entries are written, tab-separated; an empty list gives "".
            For Index = 0 To iCount - 1
                If Index = 0 Then
                    sString = mList(Index).FullPath
                Else
                    sString = sString & vbTab & mList(Index).FullPath
                End If
            Next
        End If
        PreferencesString = sString

    End Function

    Public Sub Remove(ByVal Index As Integer, Optional ByVal Update As Boolean = False)
        Dim i As Integer

        ' Removing from an empty list or outside 0 to 8 changes nothing except the renumbering
        ' below.
        If (Count() > 0) AndAlso (Index >= 0 And Index <= 8) Then
            mList(Index).Clear()
            ' The cleared object is parked in slot 9 while the later entries shift down one,
            ' then put back at slot 8. This moves the gap to the end so Count stays right.
            mList(9) = mList(Index)
            For i = Index + 1 To 8
                mList(i - 1) = mList(i)
            Next i
            mList(8) = mList(9)
        End If

        For i = 0 To 8
            mList(i).UpdateMenuText(i)
        Next
    End Sub

    Private Sub InsertAtFront(ByVal FullPath As String, ByVal IsOpen As Boolean)
        Dim i As Integer

        If Count() >= 0 Then
            i = 8 ' go origin 0 here
            Do While i >= 0
                ' Shifting from the top down moves every entry up one; slot 9 takes the oldest
                ' entry, which drops off the list.
                mList(i + 1) = mList(i)
                i = i - 1
            Loop
            ' The dropped object is reused as the new front entry and refilled. Slot 9 still
            ' refers to it, but is always overwritten before it is read again.
            mList(0) = mList(9)
            mList(0).FullPath = FullPath
            mList(0).Update(0)
        End If

        For i = 0 To 8
            mList(i).UpdateMenuText(i)
        Next
    End Sub

    Public Sub Add(ByVal FullPath As String, ByVal IsOpen As Boolean)
        Dim i As Integer
        Dim iCount As Integer

        iCount = Me.Count()

        ' don't add nothing or we get an empty entry at the top of the MRUs
        ' (Saves having to strip it out later when returning saved Preferences
        ' string from this class.
        If FullPath <> "" Then
            ' We don't want this path showing up twice.
            ' Solution: first remove any matching items.
            ' Use the case insensitive compare available with StrComp
            For i = iCount - 1 To 0 Step -1
                ' The scan runs from the end down, so entries shifted by Remove have already
                ' been checked. CompareMethod.Text treats "C:\A.fil" and "c:\a.fil" as the
                ' same path.
                If StrComp(mList(i).FullPath, FullPath, CompareMethod.Text) = 0 Then
                    Remove(i, False)
                End If
            Next i
            ' Adding a new path to a full list drops the ninth entry.
            InsertAtFront(FullPath, IsOpen)
            ' indicate the list contents have changed via the SaveRecentFiles
            ' event.
            For i = 0 To 8
                mList(i).UpdateMenuText(i)
            Next i
            ' Raised only for a non-empty path; an empty path leaves the list untouched and
            ' raises no event.
            RaiseEvent SaveRecentFiles()
        End If

    End Sub

End Class
