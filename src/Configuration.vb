Imports System.IO

''' <summary>
''' Holds one configuration at a time as an array of text lines. A section starts at a line
''' beginning with "[" and holds the Key=Value lines below it. CloseCfg or CloseAsString must run
''' before another configuration can be loaded.
''' </summary>
Public Class Configuration

    Public mName As String = ""
    ''' <summary>
    ''' Lines are kept from index 1 to mLineCount. Index 0 is never read or written.
    ''' </summary>
    Private mData() As String
    Private mOpened As Boolean = False
    ''' <summary>
    ''' Cursor shared by FindSection and FindEntry. FindSection leaves it on the header line and
    ''' FindEntry continues from the line after it, so a FindEntry call searches only the section
    ''' last found.
    ''' </summary>
    Private mCurLine As Integer = 0
    Private mLineCount As Integer = 0

    ''' <summary>
    ''' Set by every PutEntry call, even when the new value equals the old one. CloseCfg and
    ''' CloseAsString write the data only when this is True.
    ''' </summary>
    Public Modified As Boolean = False

    'Reads in data from an externally stored configuration file
    Public Function OpenCfg(ByVal Filename As String, ByRef ErrStr As String) As Boolean
        ' If File.OpenText throws, sr stays Nothing and the function returns False. ErrStr is not
        ' filled on any failure path here.
        On Error Resume Next
        Dim sr As StreamReader
        OpenCfg = False

        'Don't reopen what is already open!
        If mOpened Then Exit Function

        'Create new configuration file if one does not exist
        If Dir(Filename) = "" Then
            ' A missing file is created empty, so opening a new name succeeds with no sections.
            If Not Create(Filename, ErrStr) Then
                Exit Function
            End If
        End If

        'Mark it closed while we load it
        mOpened = False
        Modified = False

        'Try to open the file...
        sr = File.OpenText(Filename)

        'Set filename to begin
        mName = ""

        'This returns nothing if the file could not be opened
        If Not IsNothing(sr) Then

            'Name it here, now that we know it is OK to open it
            mName = Filename

            'Reset data array holder and file counter
            ReDim mData(1)
            ' Starts at 1 so the first line read goes to index 1. An empty file leaves mLineCount
            ' at 1 with mData(1) never assigned.
            mLineCount = 1

            'Read the data lines
            If Not sr.EndOfStream Then
                ' A file of three lines ends with mLineCount 3 and the lines in mData(1) to
                ' mData(3). ReadLine ends a line at CR, LF or CRLF.
                Do
                    'Increase line array size to accommodate new data
                    ReDim Preserve mData(mLineCount)

                    'Read the line into the data array
                    mData(mLineCount) = sr.ReadLine()

                    'EndOfStream true marks end of file
                    If sr.EndOfStream Then
                        Exit Do

                    Else
                        'Otherwise, add a line to the data array
                        mLineCount = mLineCount + 1

                    End If

                Loop

            End If

            'Mark it opened
            mOpened = True
            OpenCfg = True

            'Close the file
            sr.Close()
            sr = Nothing

        End If

    End Function

    'Loads the configuration from a deflated string of data - like the contents of a file
    Public Function OpenFromString(ByVal CfgData As String, ByRef ErrStr As String) As Boolean
        On Error Resume Next

        ErrStr = ""
        OpenFromString = False

        ' Unlike OpenCfg, an already open configuration is reported through ErrStr here.
        If mOpened Then
            ErrStr = "Configuration is already open. You must close the current configuration before you can open another."
            Exit Function
        End If

        ' String data has no file behind it, so mName stays empty.
        mName = ""
        Modified = False
        LoadDefData(CfgData)
        mOpened = True

        OpenFromString = True

    End Function

    ''' <summary>
    ''' File.CreateText replaces an existing file with an empty one. Returns True when the empty
    ''' file was made and False otherwise, and leaves ErrStr untouched.
    ''' </summary>
    Public Function Create(ByVal Filename As String, ByRef ErrStr As String) As Boolean
        On Error Resume Next
        Dim sw As StreamWriter
        sw = File.CreateText(Filename)
        If Not IsNothing(sw) Then
            sw.Close()
            sw = Nothing
            Create = True
        Else
            Create = False
        End If
    End Function

    'Saves the current configuration state to a file - different from original
    Public Function SaveAsFile(ByVal NewName As String, ByRef ErrStr As String) As Boolean
        Dim sw As StreamWriter
        Dim i As Integer

        SaveAsFile = False

        ErrStr = ""
        Err.Number = 0

        ' Writes every line from index 1 up to the upper bound of the array. The open
        ' configuration keeps its own name and Modified flag, so a later CloseCfg still targets
        ' the original file.
        If mOpened Then

            Try
                'Delete 'newname' configuration file if it does exist'
                If Dir(NewName) <> "" Then Kill(NewName)
                sw = File.CreateText(NewName)
                If Not IsNothing(sw) Then
                    For i = 1 To UBound(mData)
                        sw.WriteLine(mData(i))
                    Next i

                    sw.Close()
                    sw = Nothing

                    SaveAsFile = True


                End If
            Catch ex As Exception
                ErrStr = "Configuration file '" + NewName + "' already exists and could not be deleted in order to save new configuration: " + ex.Message
            End Try

        Else
            ErrStr = "No configuration to save."

        End If

    End Function

    'Closes configuration and saves any changes to the file
    Public Sub CloseCfg(ByRef ErrStr As String)
        Dim sw As StreamWriter
        Dim i As Integer

        ErrStr = ""

        'Don't close what is not opened
        If Not mOpened Then Exit Sub

        'Save data to file if it has been modified
        If Modified Then

            Try
                'Delete existing configuration file
                Kill(mName)
                If Err.Number = 0 Then

                    sw = File.CreateText(mName)
                    Try
                        For i = 1 To mLineCount
                            sw.WriteLine(mData(i))
                        Next i
                    Finally
                        sw.Close()
                    End Try

                    mOpened = False
                    Modified = False
                    mName = ""

                    ReDim mData(1)

                Else
                    ErrStr = "Could not delete existing configuration file."
                End If
            Catch ex As Exception
                ' On an exception the configuration stays open and Modified stays True, so a later
                ' CloseCfg call tries the write again.
                MsgBox("Unable to update configuration file: " + ex.Message)
                ErrStr = "Unable to update configuration file: " + ex.Message
            End Try

        Else
            mOpened = False
            Modified = False
            mName = ""
            ReDim mData(1)
        End If

    End Sub

    'Closes configuration and returns all data as a string for possible writing to a file or database
    Public Function CloseAsString() As String
        Dim i As Integer
        Dim str As String = ""
        CloseAsString = ""
        ' Text is returned only when something changed. An unchanged configuration returns an
        ' empty string, which callers must tell apart from real data.
        If Modified And mOpened = True Then

            For i = 1 To mLineCount
                ' Every line, the last one included, ends in vbCrLf. For example, the lines "[A]"
                ' and "x=1" give "[A]" & vbCrLf & "x=1" & vbCrLf. LoadDefData drops the final
                ' break, so reloading this text gives back the same two lines.
                str = str + mData(i) + vbCrLf
            Next i

            CloseAsString = str
        End If

        ' State is reset whether or not text was returned, so the configuration is always closed
        ' after this call.
        mOpened = False
        Modified = False
        mLineCount = 0
        mName = ""
        ReDim mData(1)
    End Function

    'Retrieve an entry and store if it returns nothing
    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As String, _
                             ByVal DefaultValue As String, _
                             ByRef ErrStr As String) As Boolean

        ' Reads a value. When the entry or its whole section is missing, DefaultValue is written
        ' into the data and returned. Adding a default sets Modified, so the next CloseCfg saves
        ' it to the file.
        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            ' FindSection must run first because it places the cursor on the header that FindEntry
            ' searches below.
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, DefaultValue, ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, DefaultValue, ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As Integer, _
                             ByVal DefaultValue As Integer, _
                             ByRef ErrStr As String) As Boolean

        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, DefaultValue, ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, DefaultValue, ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As Long, _
                             ByVal DefaultValue As Long, _
                             ByRef ErrStr As String) As Boolean

        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, DefaultValue, ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, DefaultValue, ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As Single, _
                             ByVal DefaultValue As Single, _
                             ByRef ErrStr As String) As Boolean

        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, DefaultValue, ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, DefaultValue, ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As Decimal, _
                             ByVal DefaultValue As Decimal, _
                             ByRef ErrStr As String) As Boolean

        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, CStr(DefaultValue), ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, CStr(DefaultValue), ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    Public Function GetEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByRef Result As Boolean, _
                             ByVal DefaultValue As Boolean, _
                             ByRef ErrStr As String) As Boolean

        On Error Resume Next
        ErrStr = ""
        Err.Number = 0

        If mOpened Then
            If FindSection(Section, ErrStr) Then
                If Not FindEntry(Entry, Result, ErrStr) Then
                    'If it was not found, then put default value
                    PutEntry(Section, Entry, DefaultValue, ErrStr)
                    If ErrStr <> "" Then Return False
                    Result = DefaultValue
                End If
            Else
                'Add section and entry if not found at all
                PutEntry(Section, Entry, DefaultValue, ErrStr)
                If ErrStr <> "" Then Return False
                Result = DefaultValue
            End If
        Else
            ErrStr = "No configuration is open."
            Return False
        End If

        Return True

    End Function

    'Searches the configuration file for a given value based on Entry key word
    Public Function FindEntry(ByVal Entry As String, _
                              ByRef Result As String, _
                              ByRef ErrStr As String) As Boolean

        ' Scans forward from the line after mCurLine and stops at the next "[" line or the end of
        ' the data. On a match mCurLine is left on the entry line. Otherwise it rests on the next
        ' header or one past the last line, and Result is untouched.
        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    ' The value is everything after the first "=". For example, "Cmd=a=b" gives
                    ' the key "Cmd" and the value "a=b".
                    Result = Mid(RawEntry, SplitPos + 1)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function

    Public Function FindEntry(ByVal Entry As String, _
                              ByRef Result As Single, _
                              ByRef ErrStr As String) As Boolean

        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer
        Dim EntryVal As String

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    EntryVal = Mid(RawEntry, SplitPos + 1)

                    ' The text is converted using the current culture, and a conversion failure is
                    ' raised to the caller.
                    Result = CType(EntryVal, Single)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function

    Public Function FindEntry(ByVal Entry As String, _
                              ByRef Result As Decimal, _
                              ByRef ErrStr As String) As Boolean

        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer
        Dim EntryVal As String

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    EntryVal = Mid(RawEntry, SplitPos + 1)

                    Result = CType(EntryVal, Decimal)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function

    Public Function FindEntry(ByVal Entry As String, _
                              ByRef Result As Integer, _
                              ByRef ErrStr As String) As Boolean

        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer
        Dim EntryVal As String

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    EntryVal = Mid(RawEntry, SplitPos + 1)

                    ' CType rounds fractional text to the nearest even number on a tie: "7.5"
                    ' becomes 8 and "6.5" becomes 6.
                    Result = CType(EntryVal, Integer)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function


    Public Function FindEntry(ByVal Entry As String, _
                          ByRef Result As Long, _
                          ByRef ErrStr As String) As Boolean

        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer
        Dim EntryVal As String

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    EntryVal = Mid(RawEntry, SplitPos + 1)

                    Result = CType(EntryVal, Long)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function

    Public Function FindEntry(ByVal Entry As String, _
                              ByRef Result As Boolean, _
                              ByRef ErrStr As String) As Boolean

        Dim RawEntry As String = Nothing
        Dim SplitPos As Integer
        Dim EntryVal As String

        Do
            mCurLine = mCurLine + 1

            If mCurLine > mLineCount Then Return False

            RawEntry = mData(mCurLine)

            'Return false if the next section is found
            If Left(RawEntry, 1) = "[" Then Return False

            'Break out the entry key
            SplitPos = InStr(RawEntry, "=")
            If SplitPos <> 0 Then
                If UCase(Left(RawEntry, SplitPos - 1)) = UCase(Entry) Then
                    'Found it!
                    FindEntry = True
                    EntryVal = Mid(RawEntry, SplitPos + 1)

                    Result = CType(EntryVal, Boolean)
                    Exit Function
                End If

            End If

        Loop

        'Didn't find it...
        Return False

    End Function

    ''' <summary>
    ''' Removes the first matching entry in the section. Returns False with ErrStr empty when the
    ''' section or entry is missing.
    ''' </summary>
    Public Function DeleteEntry(ByVal Section As String, ByVal Entry As String, ByRef ErrStr As String) As Boolean
        Dim Temp As String = Nothing
        Dim i As Integer

        ErrStr = ""
        DeleteEntry = False

        If mOpened Then

            If FindSection(Section, ErrStr) Then

                'Delete the line if we find the target
                If FindEntry(Entry, Temp, ErrStr) Then

                    'Renumber the lines
                    For i = mCurLine To mLineCount - 1
                        mData(i) = mData(i + 1)
                    Next i

                    'Retaining the new lower number
                    mLineCount = mLineCount - 1
                    ReDim Preserve mData(mLineCount)

                    'Return true because no error occurred
                    DeleteEntry = True

                End If
            End If

        Else
            ErrStr = "No configuration is open."
        End If

    End Function
    'Add or replace entries in a configuration file
    Public Function PutEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByVal Value As String, _
                             ByRef ErrStr As String) As Boolean

        ' Replaces the value of an existing entry, or adds the entry and, if needed, its section.
        ' Modified is set before the open check, so it turns True even when nothing is open.
        Dim DummyStr As String
        Dim s2 As String
        Dim i As Integer

        ' DummyStr receives the old value from the String FindEntry. The existing text is never
        ' converted, so a value of any form can be replaced.
        DummyStr = ""
        s2 = ""

        PutEntry = False

        ErrStr = ""
        Modified = True

        If mOpened Then

            'Check if Section header even exists
            If Not FindSection(Section, ErrStr) Then

                'Since Section header not found, add section and entry (and a couple extra lines)
                mLineCount = mLineCount + 3
                ReDim Preserve mData(mLineCount)
                mData(mLineCount - 2) = ""
                mData(mLineCount - 1) = "[" + Section + "]"
                mData(mLineCount) = Entry + "=" + Value
                Return True

            End If

            'Now check if the entry exists
            If FindEntry(Entry, DummyStr, ErrStr) Then
                'If it found the line, mCurrline will be on the line #, if mCurline LT LineCount

                'Replace the value in the cache
                mData(mCurLine) = Entry + "=" + Value
                Return True
            Else


                'since we cannot find the ENTRY, we are going to add it to
                'the bottom of the SECTION

                If FindSection(Section, ErrStr) Then
                    ' The FindEntry call above moved mCurLine past the section. The second
                    ' FindSection puts it back on the header before this walk starts.
                    Do
                        mCurLine = mCurLine + 1
                        ' When the header is the last line, the entry is appended after it.
                        If mCurLine > mLineCount Then
                            mLineCount = mLineCount + 1
                            ReDim Preserve mData(mLineCount)
                            mData(mCurLine) = Entry + "=" + Value
                            Return True

                        End If

                        s2 = mData(mCurLine)
                        If Left(s2, 1) = "[" Or s2 = "" Then Exit Do

                    Loop

                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)

                    For i = mLineCount To mCurLine + 1 Step -1
                        mData(i) = mData(i - 1)

                    Next i

                    mData(mCurLine) = Entry + "=" + Value
                    Return True

                End If

            End If

        End If

    End Function

    Public Function PutEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByVal Value As Boolean, _
                             ByRef ErrStr As String) As Boolean

        ' Same steps as the String overload. CStr writes "True" or "False".
        Dim DummyStr As String
        Dim s2 As String
        Dim i As Integer

        DummyStr = ""
        s2 = ""

        PutEntry = False

        ErrStr = ""
        Modified = True

        If mOpened Then

            'Check if Section header even exists
            If Not FindSection(Section, ErrStr) Then

                'Since Section header not found, add section and entry (and a couple extra lines)
                mLineCount = mLineCount + 3
                ReDim Preserve mData(mLineCount)
                mData(mLineCount - 2) = ""
                mData(mLineCount - 1) = "[" + Section + "]"
                mData(mLineCount) = Entry + "=" + CStr(Value)


                Return True

            End If


            'Now check if the entry exists
            If FindEntry(Entry, DummyStr, ErrStr) Then
                'If it found the line, mCurrline will be on the line #, if mCurline LT LineCount

                'Replace the value in the cache
                mData(mCurLine) = Entry + "=" + CStr(Value)
                Return True

            Else

                'since we cannot find the ENTRY, we are going to add it to
                'the bottom of the SECTION

                If FindSection(Section, ErrStr) Then
                    Do
                        mCurLine = mCurLine + 1
                        If mCurLine > mLineCount Then
                            mLineCount = mLineCount + 1
                            ReDim Preserve mData(mLineCount)
                            mData(mCurLine) = Entry + "=" + CStr(Value)
                            Return True

                        End If

                        s2 = mData(mCurLine)
                        If Left(s2, 1) = "[" Or s2 = "" Then Exit Do

                    Loop

                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)

                    For i = mLineCount To mCurLine + 1 Step -1
                        mData(i) = mData(i - 1)

                    Next i

                    mData(mCurLine) = Entry + "=" + CStr(Value)
                    Return True
                End If

            End If

        End If

    End Function

    Public Function PutEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByVal Value As Integer, _
                             ByRef ErrStr As String) As Boolean

        ' Same steps as the String overload, with the value turned into text by CStr.
        Dim DummyStr As String
        Dim s2 As String
        Dim i As Integer

        DummyStr = ""
        s2 = ""

        PutEntry = False

        ErrStr = ""
        Modified = True

        If mOpened Then

            'Check if Section header even exists
            If Not FindSection(Section, ErrStr) Then

                'Since Section header not found, add section and entry (and a couple extra lines)
                mLineCount = mLineCount + 3
                ReDim Preserve mData(mLineCount)
                mData(mLineCount - 2) = ""
                mData(mLineCount - 1) = "[" + Section + "]"
                mData(mLineCount) = Entry + "=" + CStr(Value)

                Return True

            End If


            'Now check if the entry exists
            If FindEntry(Entry, DummyStr, ErrStr) Then
                'If it found the line, mCurrline will be on the line #, if mCurline LT LineCount

                'Replace the value in the cache
                mData(mCurLine) = Entry + "=" + CStr(Value)
                Return True
            Else


                'since we cannot find the ENTRY, we are going to add it to
                'the bottom of the SECTION

                If FindSection(Section, ErrStr) Then
                    Do
                        mCurLine = mCurLine + 1
                        If mCurLine > mLineCount Then
                            mLineCount = mLineCount + 1
                            ReDim Preserve mData(mLineCount)
                            mData(mCurLine) = Entry + "=" + CStr(Value)
                            Return True

                        End If

                        s2 = mData(mCurLine)
                        If Left(s2, 1) = "[" Or s2 = "" Then Exit Do

                    Loop

                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)

                    For i = mLineCount To mCurLine + 1 Step -1
                        mData(i) = mData(i - 1)

                    Next i

                    mData(mCurLine) = Entry + "=" + CStr(Value)
                    Return True

                End If

            End If

        End If

    End Function

    Public Function PutEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByVal Value As Long, _
                             ByRef ErrStr As String) As Boolean

        ' Same steps as the String overload, with the value turned into text by CStr.
        Dim DummyStr As String
        Dim s2 As String
        Dim i As Integer

        DummyStr = ""
        s2 = ""

        PutEntry = False

        ErrStr = ""
        Modified = True


        If mOpened Then

            'Check if Section header even exists
            If Not FindSection(Section, ErrStr) Then

                'Since Section header not found, add section and entry (and a couple extra lines)
                mLineCount = mLineCount + 3
                ReDim Preserve mData(mLineCount)
                mData(mLineCount - 2) = ""
                mData(mLineCount - 1) = "[" + Section + "]"
                mData(mLineCount) = Entry + "=" + CStr(Value)

                Return True

            End If


            'Now check if the entry exists
            If FindEntry(Entry, DummyStr, ErrStr) Then
                'If it found the line, mCurrline will be on the line #, if mCurline LT LineCount

                'Replace the value in the cache
                mData(mCurLine) = Entry + "=" + CStr(Value)
                Return True
            Else


                'since we cannot find the ENTRY, we are going to add it to
                'the bottom of the SECTION

                If FindSection(Section, ErrStr) Then
                    Do
                        mCurLine = mCurLine + 1
                        If mCurLine > mLineCount Then
                            mLineCount = mLineCount + 1
                            ReDim Preserve mData(mLineCount)
                            mData(mCurLine) = Entry + "=" + CStr(Value)
                            Return True

                        End If

                        s2 = mData(mCurLine)
                        If Left(s2, 1) = "[" Or s2 = "" Then Exit Do

                    Loop

                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)

                    For i = mLineCount To mCurLine + 1 Step -1
                        mData(i) = mData(i - 1)

                    Next i

                    mData(mCurLine) = Entry + "=" + CStr(Value)
                    Return True

                End If

            End If

        End If

    End Function


    Public Function PutEntry(ByVal Section As String, _
                             ByVal Entry As String, _
                             ByVal Value As Single, _
                             ByRef ErrStr As String) As Boolean

        ' Same steps as the String overload. CStr follows the current culture, so the decimal
        ' separator written depends on it.
        Dim DummyStr As String
        Dim s2 As String
        Dim i As Integer

        DummyStr = ""
        s2 = ""

        PutEntry = False

        ErrStr = ""
        Modified = True

        If mOpened Then

            'Check if Section header even exists
            If Not FindSection(Section, ErrStr) Then

                'Since Section header not found, add section and entry (and a couple extra lines)
                mLineCount = mLineCount + 3
                ReDim Preserve mData(mLineCount)
                mData(mLineCount - 2) = ""
                mData(mLineCount - 1) = "[" + Section + "]"
                mData(mLineCount) = Entry + "=" + CStr(Value)

                Return True

            End If

            'Now check if the entry exists
            If FindEntry(Entry, DummyStr, ErrStr) Then
                'If it found the line, mCurrline will be on the line #, if mCurline LT LineCount

                'Replace the value in the cache
                mData(mCurLine) = Entry + "=" + CStr(Value)
                Return True
            Else


                'since we cannot find the ENTRY, we are going to add it to
                'the bottom of the SECTION

                If FindSection(Section, ErrStr) Then
                    Do
                        mCurLine = mCurLine + 1
                        If mCurLine > mLineCount Then
                            mLineCount = mLineCount + 1
                            ReDim Preserve mData(mLineCount)
                            mData(mCurLine) = Entry + "=" + CStr(Value)
                            Return True

                        End If

                        s2 = mData(mCurLine)
                        If Left(s2, 1) = "[" Or s2 = "" Then Exit Do

                    Loop

                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)

                    For i = mLineCount To mCurLine + 1 Step -1
                        mData(i) = mData(i - 1)

                    Next i

                    mData(mCurLine) = Entry + "=" + CStr(Value)
                    Return True

                End If
            End If


        End If

    End Function

    'Only sets flag if value is found
    Public Function FindSection(ByVal Section As String, ByRef ErrStr As String) As Boolean
        Dim rli As Integer
        Dim LookFor As String
        FindSection = False
        For rli = 1 To mLineCount

            'Search all the lines until a section header is found, compare that header to the target
            LookFor = mData(rli)
            If Left(LookFor, 1) = "[" Then
                If UCase(LookFor) = "[" + UCase(Section) + "]" Then
                    mCurLine = rli
                    FindSection = True
                    Exit For
                End If
            End If
        Next rli
    End Function

    'Loads the configuration data from a string rather than a file
    Public Sub LoadDefData(ByVal Text As String)
        ' Splits on vbCrLf only, so a lone LF stays inside its line. An empty string gives
        ' mLineCount 0. "a" & vbCrLf & "b" & vbCrLf and "a" & vbCrLf & "b" both give the same two
        ' lines.
        Dim ch As Integer
        mLineCount = 0

        Do

            ch = InStr(Text, vbCrLf)

            If ch > 0 Then
                mLineCount = mLineCount + 1
                ReDim Preserve mData(mLineCount)
                mData(mLineCount) = Left(Text, ch - 1)
                ' Skips both characters of the vbCrLf.
                Text = Mid(Text, ch + 2)

            Else

                ' Text after the last break still becomes a line. Nothing is added when the text
                ' ended in vbCrLf.
                If Len(Text) > 0 Then
                    mLineCount = mLineCount + 1
                    ReDim Preserve mData(mLineCount)
                    mData(mLineCount) = Text

                End If

                Exit Do

            End If

        Loop

    End Sub

End Class
