Imports Microsoft.VisualBasic.FileIO.SpecialDirectories

Module Preferences
    'Constants for passing to SHGetSpecialFolderPath to retrieve special folders
    Public Const CSIDL_APPDATA As Integer = 26
    Public Const CSIDL_LOCAL_APPDATA As Integer = 28
    Public Const CSIDL_COMMON_APPDATA As Integer = 35
    Public Const CSIDL_PERSONAL As Integer = 5
    Public Const CSIDL_MYMUSIC As Integer = 13
    Public Const CSIDL_MYPICTURES As Integer = 39
    Public Const CSIDL_MYVIDEO As Integer = 14
    Public Const CSIDL_DESKTOPDIRECTORY As Integer = 16
    Public Const CSIDL_PROGRAM_FILES As Integer = 38
    Public Const CSIDL_PROGRAM_FILES_COMMON As Integer = 47

    Public Const GWL_HWNDPARENT As Integer = (-8)

    ''' <summary>
    ''' The path constants begin with a backslash because they are appended to the folder from
    ''' GetSpecialFolderPath, which comes back without a trailing separator.
    ''' </summary>
    Private Const OldPrefsLocation As String = "\Fabrikam Labs\Filer 4.0\Preferences.ini"
    Private Const PrefsLocation As String = "\Fabrikam Labs\NoteFiler 1\Preferences.ini"
    ''' <summary>
    ''' PrefsPath is the folder part of PrefsLocation; LoadPreferences uses it as the target when
    ''' moving the old settings folder.
    ''' </summary>
    Friend Const PrefsPath As String = "\Fabrikam Labs\NoteFiler 1"

    Public Enum WindowStates
        Normal
        Maximized
    End Enum

    ''' <summary>
    ''' The ANSI entry point fills the caller's fixed-size string buffer with a null-terminated
    ''' path; a nonzero fCreate would make the folder when it is missing.
    ''' </summary>
    Public Declare Function SHGetSpecialFolderPath Lib "shell32.dll" Alias "SHGetSpecialFolderPathA" (ByVal hwndOwner As Integer, ByVal lpszPath As String, ByVal nFolder As Integer, ByVal fCreate As Integer) As Integer

    ''' <summary>
    ''' Each routine below opens this shared object on the settings file and closes it again, so no
    ''' file is held open between calls.
    ''' </summary>
    Public Prefs As New Configuration

    Public iRecentFiles As String
    Public iFontName As String = "Arial Unicode MS"
    Public iFontSize As Single = 10
    Public iPrinterSetup As String = ""
    Public iLoadLastDatabase As Boolean = True
    Public iShowTipOfTheDay As Boolean = True
    Public iLastOpenDatabase As String = ""
    Public iWindowState As New WindowAttrs
    Public iBigEditorWindowState As New WindowAttrs
    Public iIconText As Boolean = True
    Public iBackupAfterClose As Boolean = True
    Public iBackupOnSchedule As Boolean = False
    Public iBackupInterval As Integer = 900
    Public iCompactOnClose As Boolean = False
    Public iDefaultFolder As String = ""
    ''' <summary>
    ''' These last-visited folders have no trailing backslash, unlike DefaultFolder(), which ends
    ''' with one.
    ''' </summary>
    Public iLastVisitedOpenFolder As String = MyDocuments & "\NoteFiler"
    Public iLastVisitedSaveFolder As String = MyDocuments & "\NoteFiler"
    Public iLastVisitedImportFolder As String = MyDocuments & "\NoteFiler"
    Public iLastVisitedExportFolder As String = MyDocuments & "\NoteFiler"
    Public iLastVisitedPictureFolder As String = MyDocuments & "\NoteFiler"
    Public iListboxesOnTop As Boolean = False
    Public iEnableListboxToolTips As Boolean = False
    Public iPreferredWordProcessor As String = ""
    Public iMaxBackups As Integer = 2
    Public iUseReportOptionsFont As Boolean = True
    Public iFocusToContentsOnNewArticle As Boolean = True
    Public iPDFZoom As Single = 100
    Public iPDFPageMode As String = "Bookmarks"
    Public iSplitPercentListsOnSide As Single = 0.5
    Public iSplitPercentListsOnTop As Single = 0.5
    Public iLinesInMultiLineTextbox As Integer = 8
    Public iCenterToolbars As Boolean = False
    Public iMultilineFieldsCaptureTabs As Boolean = False
    Public iOverwriteReports As Boolean = False
    Public iColorTheme As Integer = 0
    Public iOpenFiles As String = ""
    Public iIgnoreWindowSettings As Boolean = False
    Public iCheckForUpdate As Boolean = True
    ''' <summary>
    ''' This stays at Date's default until GetLastCheckForUpdateTime reads a stored value.
    ''' </summary>
    Public iLastCheckForUpdateDate As Date

    ''' <summary>
    ''' Returns the folder's path, or an empty string when the call fails, so callers that append a
    ''' constant then get a path that starts with a backslash.
    ''' </summary>
    Public Function GetSpecialFolderPath(ByVal SpecialFolder As Integer) As String
        Dim s As String
        Dim ret As Long

        ' 260 characters is the buffer the API may write into; the path ends at the first null
        ' character it writes.
        s = Space(260)

        Try
            ' frmMain must already have a window handle to pass as owner; any exception here,
            ' including one from that, yields an empty string.
            ret = SHGetSpecialFolderPath(frmMain.Handle.ToInt32, s, SpecialFolder, False)
            If ret = 1 Then
                ' If the buffer holds no null character, InStr gives 0 and Left is asked for -1
                ' characters, which throws and is caught below as a failure.
                s = Left(s, InStr(s, vbNullChar) - 1)
            Else
                s = ""
            End If
        Catch ex As Exception
            s = ""
        End Try

        GetSpecialFolderPath = s
    End Function

    Public Sub LoadPreferences()
        Dim ErrMsg As String = ""
        Dim f As System.IO.FileInfo
        Dim f2 As System.IO.FileInfo
        Dim windowstate As Integer

        ' Migration from the old settings folder: when the old file exists and the new folder does
        ' not, the whole old folder is moved to the new name.
        f = New System.IO.FileInfo(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & OldPrefsLocation)
        With f
            ' This must run before the new folder is created further down, or the new folder would
            ' already exist and the move would be skipped. It is outside the Try, so a failing
            ' move escapes LoadPreferences.
            If .Exists AndAlso Not System.IO.Directory.Exists(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsPath) Then .Directory.MoveTo(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsPath)
        End With

        ' iDefaultFolder is still empty at startup, so this runs on each first load, before the
        ' file is read.
        If iDefaultFolder = "" Then
            ' Dir on a folder path returns the first file inside it, so a missing folder and an
            ' existing empty one both take this branch; CreateDirectory leaves an existing folder
            ' as it is.
            If Dir(DefaultFolder()) = "" Then
                Try
                    System.IO.Directory.CreateDirectory(DefaultFolder())
                Catch ex As Exception
                    ' When the NoteFiler folder can't be made, the default and every last-visited
                    ' folder fall back to My Documents itself.
                    iDefaultFolder = MyDocuments & "\"
                    iLastVisitedOpenFolder = MyDocuments
                    iLastVisitedSaveFolder = MyDocuments
                    iLastVisitedImportFolder = MyDocuments
                    iLastVisitedExportFolder = MyDocuments
                    iLastVisitedPictureFolder = MyDocuments
                End Try
            End If
        End If

        f2 = New System.IO.FileInfo(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation)

        ' Makes the new settings folder if needed, so OpenCfg below has a folder to put the file
        ' in.
        If Not IsNothing(f2) Then
            If Not f2.Directory.Exists Then f2.Directory.Create()
            f2 = Nothing
        End If

        Try
            With Prefs
                ' When OpenCfg fails, no entry is read and the fields keep the values they already
                ' hold, but the color themes are still loaded after the With block.
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, ErrMsg) Then
                    ' Unlike most calls, which pass the field's own current value as the fourth
                    ' argument, this one and DefaultFolder pass a separate literal or computed
                    ' value.
                    .GetEntry("Font", "Name", iFontName, "Arial", ErrMsg)
                    .GetEntry("Font", "Size", iFontSize, 10, ErrMsg)
                    .GetEntry("General", "ShowTips", iShowTipOfTheDay, iShowTipOfTheDay, ErrMsg)
                    .GetEntry("General", "LoadLastDatabase", iLoadLastDatabase, iLoadLastDatabase, ErrMsg)
                    .GetEntry("General", "LastOpenDatabase", iLastOpenDatabase, "", ErrMsg)
                    .GetEntry("General", "RecentFiles", iRecentFiles, "", ErrMsg)
                    .GetEntry("General", "WindowTop", iWindowState.Top, -1, ErrMsg)
                    .GetEntry("General", "WindowLeft", iWindowState.Left, -1, ErrMsg)
                    .GetEntry("General", "WindowWidth", iWindowState.Width, -1, ErrMsg)
                    .GetEntry("General", "WindowHeight", iWindowState.Height, -1, ErrMsg)
                    ' windowstate is a local reused for the big editor below, so its value must be
                    ' copied into iWindowState.State before the BigEditorState read overwrites it.
                    .GetEntry("General", "WindowState", windowstate, Preferences.WindowStates.Maximized, ErrMsg)
                    iWindowState.State = windowstate
                    .GetEntry("General", "DefaultFolder", iDefaultFolder, DefaultFolder(), ErrMsg)
                    .GetEntry("General", "IconText", iIconText, iIconText, ErrMsg)
                    .GetEntry("Backup", "AfterClose", iBackupAfterClose, iBackupAfterClose, ErrMsg)
                    .GetEntry("Backup", "Scheduled", iBackupOnSchedule, iBackupOnSchedule, ErrMsg)
                    .GetEntry("Backup", "Interval", iBackupInterval, iBackupInterval, ErrMsg)
                    .GetEntry("General", "CompactOnClose", iCompactOnClose, iCompactOnClose, ErrMsg)
                    .GetEntry("Folders", "Open", iLastVisitedOpenFolder, iLastVisitedOpenFolder, ErrMsg)
                    .GetEntry("Folders", "Save", iLastVisitedSaveFolder, iLastVisitedSaveFolder, ErrMsg)
                    .GetEntry("Folders", "Import", iLastVisitedImportFolder, iLastVisitedImportFolder, ErrMsg)
                    .GetEntry("Folders", "Export", iLastVisitedExportFolder, iLastVisitedExportFolder, ErrMsg)
                    .GetEntry("Folders", "Picture", iLastVisitedPictureFolder, iLastVisitedPictureFolder, ErrMsg)
                    .GetEntry("General", "ListboxesOnTop", iListboxesOnTop, False, ErrMsg)
                    .GetEntry("General", "EnableListboxToolTips", iEnableListboxToolTips, False, ErrMsg)
                    .GetEntry("General", "PreferredWP", iPreferredWordProcessor, "", ErrMsg)
                    .GetEntry("General", "MaxBackups", iMaxBackups, iMaxBackups, ErrMsg)
                    .GetEntry("General", "UseReportOptionsFont", iUseReportOptionsFont, iUseReportOptionsFont, ErrMsg)
                    .GetEntry("General", "FocusToContentsOnNewObject", iFocusToContentsOnNewArticle, iFocusToContentsOnNewArticle, ErrMsg)
                    .GetEntry("General", "PDFZoom", iPDFZoom, iPDFZoom, ErrMsg)
                    .GetEntry("General", "PDFPageMode", iPDFPageMode, iPDFPageMode, ErrMsg)
                    .GetEntry("General", "SplitPercentListsOnSide", iSplitPercentListsOnSide, iSplitPercentListsOnSide, ErrMsg)
                    .GetEntry("General", "SplitPercentListsOnTop", iSplitPercentListsOnTop, iSplitPercentListsOnTop, ErrMsg)
                    .GetEntry("General", "LinesInMultiLineTextbox", iLinesInMultiLineTextbox, iLinesInMultiLineTextbox, ErrMsg)
                    .GetEntry("General", "CenterToolbars", iCenterToolbars, iCenterToolbars, ErrMsg)
                    .GetEntry("General", "MultilineFieldsCaptureTabs", iMultilineFieldsCaptureTabs, iMultilineFieldsCaptureTabs, ErrMsg)
                    .GetEntry("General", "OverwriteReports", iOverwriteReports, iOverwriteReports, ErrMsg)
                    .GetEntry("Colors", "Theme", iColorTheme, iColorTheme, ErrMsg)

                    .GetEntry("General", "IgnoreWindowSettings", iIgnoreWindowSettings, iIgnoreWindowSettings, ErrMsg)

                    .GetEntry("General", "BigEditorTop", iBigEditorWindowState.Top, -1, ErrMsg)
                    .GetEntry("General", "BigEditorLeft", iBigEditorWindowState.Left, -1, ErrMsg)
                    .GetEntry("General", "BigEditorWidth", iBigEditorWindowState.Width, -1, ErrMsg)
                    .GetEntry("General", "BigEditorHeight", iBigEditorWindowState.Height, -1, ErrMsg)
                    .GetEntry("General", "BigEditorState", windowstate, Preferences.WindowStates.Maximized, ErrMsg)

                    .GetEntry("General", "CheckForUpdate", iCheckForUpdate, iCheckForUpdate, ErrMsg)

                    iBigEditorWindowState.State = windowstate

                    ' The count includes this process, so a length of 1 or less means no other
                    ' copy is running. The vshost name covers running under the Visual Studio
                    ' hosting process. Under Mono only this process bears the program's name;
                    ' another copy is named after the runtime (mono-sgen), so a copy is known by
                    ' the program's own module among its modules.
                    Dim Program As String = System.Reflection.Assembly.GetExecutingAssembly().ManifestModule.Name
                    ' Array.FindAll keeps each process whose loaded modules include this program's
                    ' module name, so the current process is always counted.
                    Dim processes() As System.Diagnostics.Process = Array.FindAll(System.Diagnostics.Process.GetProcesses(), _
                        Function(P As System.Diagnostics.Process)
                            Try
                                Return P.Modules.Cast(Of System.Diagnostics.ProcessModule).Any(Function(M) M.ModuleName = Program)
                            Catch ex As InvalidOperationException
                                ' The process ended after the list was taken.
                                Return False
                            End Try
                        End Function)
                    ' An empty result falls back to processes named for the Visual Studio hosting
                    ' process.
                    If processes.Length = 0 Then
                        processes = System.Diagnostics.Process.GetProcessesByName("NoteFiler.vshost")
                    End If

                    If processes.Length <= 1 Then
                        iOpenFiles = "" 'if this is the only copy of the program running, clear the list of open files
                        ' The cleared list is written while the file is still open, before
                        ' CloseCfg; later copies then start from an empty list.
                        Prefs.PutEntry("General", "Open Files", iOpenFiles, ErrMsg)
                    End If

                    .CloseCfg(ErrMsg)
                End If
            End With
            ' These two lines sit inside the Try, so an exception while reading the file skips
            ' theme loading and shows only the message.
            gColorThemes.Load()
            ' The theme index read from the Colors section is applied only after the themes are
            ' loaded.
            gColorThemes.CurrentTheme = iColorTheme
        Catch ex As Exception
            MsgBox("Could not open NoteFiler's Preferences file.")
        End Try
    End Sub

    ''' <summary>
    ''' For example, with My Documents at C:\Docs this returns C:\Docs\NoteFiler\, with the trailing
    ''' backslash.
    ''' </summary>
    Private Function DefaultFolder() As String
        Dim s As String = MyDocuments & "\NoteFiler" & "\"

        DefaultFolder = s
    End Function

    ''' <summary>
    ''' Writes the same keys LoadPreferences reads, except that the open-files list and the last
    ''' update-check time are left to their own routines.
    ''' </summary>
    Public Sub SavePreferences()
        Dim ErrMsg As String = ""

        With Prefs
            ' When OpenCfg fails nothing is written, but the color themes are still saved below;
            ' that call is outside any Try, so its exceptions reach the caller.
            If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, ErrMsg) Then
                .PutEntry("Font", "Name", iFontName, ErrMsg)
                .PutEntry("Font", "Size", iFontSize, ErrMsg)
                .PutEntry("General", "ShowTips", iShowTipOfTheDay, ErrMsg)
                .PutEntry("General", "LoadLastDatabase", iLoadLastDatabase, ErrMsg)
                .PutEntry("General", "LastOpenDatabase", iLastOpenDatabase, ErrMsg)
                .PutEntry("General", "RecentFiles", iRecentFiles, ErrMsg)
                .PutEntry("General", "WindowTop", iWindowState.Top, ErrMsg)
                .PutEntry("General", "WindowLeft", iWindowState.Left, ErrMsg)
                .PutEntry("General", "WindowWidth", iWindowState.Width, ErrMsg)
                .PutEntry("General", "WindowHeight", iWindowState.Height, ErrMsg)
                .PutEntry("General", "WindowState", iWindowState.State, ErrMsg)
                .PutEntry("General", "DefaultFolder", iDefaultFolder, ErrMsg)
                .PutEntry("General", "IconText", iIconText, ErrMsg)
                .PutEntry("Backup", "AfterClose", iBackupAfterClose, ErrMsg)
                .PutEntry("Backup", "Scheduled", iBackupOnSchedule, ErrMsg)
                .PutEntry("Backup", "Interval", iBackupInterval, ErrMsg)
                .PutEntry("General", "CompactOnClose", iCompactOnClose, ErrMsg)
                .PutEntry("Folders", "Open", iLastVisitedOpenFolder, ErrMsg)
                .PutEntry("Folders", "Save", iLastVisitedSaveFolder, ErrMsg)
                .PutEntry("Folders", "Import", iLastVisitedImportFolder, ErrMsg)
                .PutEntry("Folders", "Export", iLastVisitedExportFolder, ErrMsg)
                .PutEntry("Folders", "Picture", iLastVisitedPictureFolder, ErrMsg)
                .PutEntry("General", "ListboxesOnTop", iListboxesOnTop, ErrMsg)
                .PutEntry("General", "EnableListboxToolTips", iEnableListboxToolTips, ErrMsg)
                .PutEntry("General", "PreferredWP", iPreferredWordProcessor, ErrMsg)
                .PutEntry("General", "MaxBackups", iMaxBackups, ErrMsg)
                .PutEntry("General", "UseReportOptionsFont", iUseReportOptionsFont, ErrMsg)
                .PutEntry("General", "FocusToContentsOnNewObject", iFocusToContentsOnNewArticle, ErrMsg)
                .PutEntry("General", "PDFZoom", iPDFZoom, ErrMsg)
                .PutEntry("General", "PDFPageMode", iPDFPageMode, ErrMsg)
                .PutEntry("General", "SplitPercentListsOnSide", iSplitPercentListsOnSide, ErrMsg)
                .PutEntry("General", "SplitPercentListsOnTop", iSplitPercentListsOnTop, ErrMsg)
                .PutEntry("General", "LinesInMultiLineTextbox", iLinesInMultiLineTextbox, ErrMsg)
                .PutEntry("General", "CenterToolbars", iCenterToolbars, ErrMsg)
                .PutEntry("General", "MultilineFieldsCaptureTabs", iCenterToolbars, ErrMsg)
                .PutEntry("General", "MultilineFieldsCaptureTabs", iMultilineFieldsCaptureTabs, ErrMsg)
                .PutEntry("General", "OverwriteReports", iOverwriteReports, ErrMsg)
                .PutEntry("Colors", "Theme", iColorTheme, ErrMsg)

                ' IgnoreWindowSettings is always stored as False here, so a True set through
                ' SetIgnoreWindowSettings lasts only until the next save.
                .PutEntry("General", "IgnoreWindowSettings", False, ErrMsg)

                .PutEntry("General", "BigEditorTop", iBigEditorWindowState.Top, ErrMsg)
                .PutEntry("General", "BigEditorLeft", iBigEditorWindowState.Left, ErrMsg)
                .PutEntry("General", "BigEditorWidth", iBigEditorWindowState.Width, ErrMsg)
                .PutEntry("General", "BigEditorHeight", iBigEditorWindowState.Height, ErrMsg)
                .PutEntry("General", "BigEditorState", iBigEditorWindowState.State, ErrMsg)

                .PutEntry("General", "CheckForUpdate", iCheckForUpdate, ErrMsg)

                .CloseCfg(ErrMsg)
            End If
        End With
        gColorThemes.Save()
    End Sub

    ''' <summary>
    ''' Reports whether FileName appears in the open-files list kept in the settings file, which
    ''' each running copy updates.
    ''' </summary>
    Public Function FileIsOpen(ByVal FileName As String) As Boolean
        Dim f As New System.IO.FileInfo(FileName)
        Dim s As String()

        If Not f Is Nothing Then
            ' The name is turned into its full path, so a relative name and an absolute one for
            ' the same file compare equal.
            FileName = f.FullName
            f = Nothing
        End If

        s = Nothing

        ' The list is reread from the file on every call, so entries added by other copies are
        ' seen.
        s = GetOpenFiles()

        If UBound(s) <> -1 Then
            Dim i As Integer
            For i = 0 To UBound(s)
                ' The match ignores case, so C:\A and c:\a count as the same file.
                If FileName.ToLower = s(i).ToLower Then Return True
            Next
        End If

        Return False
    End Function

    ''' <summary>
    ''' Reads the tab-separated open-files list into iOpenFiles and splits it; for example
    ''' "C:\A&lt;Tab&gt;C:\B" gives two entries.
    ''' </summary>
    Public Function GetOpenFiles() As String()
        Dim Msg As String = ""

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    .GetEntry("General", "Open Files", iOpenFiles, "", Msg)
                    .CloseCfg(Msg)
                End If
            End With
        Catch ex As Exception
        End Try

        ' Split on an empty list gives one empty entry, not an empty array.
        Return Split(iOpenFiles, vbTab)
    End Function

    ''' <summary>
    ''' Writes iOpenFiles to the file as it stands; callers set iOpenFiles first.
    ''' </summary>
    Public Sub PutOpenFiles()
        Dim Msg As String = ""

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    .PutEntry("General", "Open Files", iOpenFiles, Msg)
                    .CloseCfg(Msg)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Appends FileName's full path to the shared list unless a case-insensitive match is already
    ''' there, then writes the list back.
    ''' </summary>
    Public Sub AddFileToOpenFileList(ByVal FileName As String)
        Dim s As String()
        Dim Msg As String = ""
        Dim f As System.IO.FileInfo

        ' The list is reread first, so entries written by other copies are kept in the joined
        ' result.
        s = GetOpenFiles()

        f = New System.IO.FileInfo(FileName)
        If Not f Is Nothing Then
            FileName = f.FullName
            f = Nothing
        End If

        Dim i As Integer
        For i = 0 To UBound(s)
            If s(i).ToLower = FileName.ToLower Then Exit Sub
        Next

        ' Grows the array by one and places the new name last; for example {C:\A} becomes {C:\A,
        ' C:\D}.
        ReDim Preserve s(UBound(s) + 1)
        s(UBound(s)) = FileName

        iOpenFiles = Join(s, vbTab)
        PutOpenFiles()
    End Sub

    ''' <summary>
    ''' Removes the first entry that matches FileName, ignoring case, and writes the shorter list
    ''' back. FileName is compared as given, without the full-path step that AddFileToOpenFileList
    ''' applies when storing.
    ''' </summary>
    Public Sub RemoveFileFromOpenFilesList(ByVal FileName As String)
        Dim s As String()

        s = GetOpenFiles()

        Dim i, ii As Integer
        Dim us() As String
        Dim j As Integer

        For i = 0 To UBound(s)
            If FileName.ToLower = s(i).ToLower Then
                ' us has one slot fewer than s; with a single entry this makes an empty array and
                ' the list becomes empty.
                ReDim us(UBound(s) - 1)
                ii = 0
                For j = 0 To UBound(s)
                    ' ii walks s while j walks us, and ii skips over the matched index. For
                    ' example, removing C:\B from {C:\A, C:\B, C:\C} copies C:\A, jumps ii to 2
                    ' and copies C:\C.
                    If ii = i Then ii += 1
                    ' On the last pass ii has run past the end of s, and this check stops a copy
                    ' from beyond it.
                    If ii <= UBound(s) Then
                        us(j) = s(ii)
                    End If
                    ii += 1
                Next
                iOpenFiles = Join(us, vbTab)
                PutOpenFiles()
                ' Only the first match is removed; when nothing matches, the file is left
                ' unchanged.
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the flag straight to the file so it takes effect without a full save; SavePreferences
    ''' later stores False again.
    ''' </summary>
    Public Sub SetIgnoreWindowSettings(ByVal Value As Boolean)
        Dim Msg As String = ""

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    .PutEntry("General", "IgnoreWindowSettings", Value, Msg)
                    .CloseCfg(Msg)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rereads the flag from the file into iIgnoreWindowSettings; when the file can't be read, the
    ''' last value held is returned.
    ''' </summary>
    Public Function GetIgnoreWindowSettings() As Boolean
        Dim Msg As String = ""

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    .GetEntry("General", "IgnoreWindowSettings", iIgnoreWindowSettings, False, Msg)
                    .CloseCfg(Msg)
                End If
            End With
        Catch ex As Exception
        End Try

        Return iIgnoreWindowSettings
    End Function

    Public Sub SetLastCheckForUpdateTime(value As Date)
        Dim Msg As String = ""

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    ' The date is stored as a Windows file time, an Int64 count of 100-nanosecond
                    ' ticks, converted from local time to UTC.
                    .PutEntry("General", "LastCheckForUpdate", value.ToFileTime, Msg)
                    .CloseCfg(Msg)
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    Public Function GetLastCheckForUpdateTime() As Date
        Dim Msg As String = ""
        Dim tempint As Int64 = 0

        Try
            With Prefs
                If .OpenCfg(GetSpecialFolderPath(CSIDL_LOCAL_APPDATA) & PrefsLocation, Msg) Then
                    ' Date.Now is offered as the fourth argument, and tempint starts at 0.
                    .GetEntry("General", "LastCheckForUpdate", tempint, Date.Now.ToFileTime, Msg)
                    .CloseCfg(Msg)
                End If
            End With
            ' FromFileTime converts back to local time; a stored 0 leaves the previous date
            ' untouched, and errors are swallowed so the previous date is returned.
            If tempint <> 0 Then iLastCheckForUpdateDate = Date.FromFileTime(tempint)
        Catch ex As Exception
        End Try

        Return iLastCheckForUpdateDate
    End Function

    ''' <summary>
    ''' Holds one window's place and state; -1 in Width or Height means no normal place has been
    ''' kept yet.
    ''' </summary>
    Public Class WindowAttrs
        Public Top As Integer = -1
        Public Left As Integer = -1
        Public Width As Integer = -1
        Public Height As Integer = -1
        ''' <summary>
        ''' The field starts at Normal, while LoadPreferences supplies Maximized when the file has
        ''' no entry.
        ''' </summary>
        Public State As Preferences.WindowStates = WindowStates.Normal

        ''' <summary>
        ''' Puts Window where it was kept. A maximized window is given no place of its own: under
        ''' Mono it would keep that place with the screen's size instead of being maximized.
        ''' </summary>
        Public Sub Place(ByVal Window As Form)
            If State = WindowStates.Maximized Then
                Window.WindowState = FormWindowState.Maximized
            ElseIf Width > 0 AndAlso Height > 0 Then
                ' Manual start position is needed, or the form's start-position setting could move
                ' it after SetBounds.
                Window.StartPosition = FormStartPosition.Manual
                Window.SetBounds(Left, Top, Width, Height)
            End If
        End Sub

        ''' <summary>
        ''' Keeps where Window stands: maximized, or its place while normal.
        ''' </summary>
        Public Sub Remember(ByVal Window As Form)
            ' A minimized window changes nothing, so the last normal place and state survive; a
            ' maximized one keeps the earlier normal bounds for the next restore.
            If Window.WindowState = FormWindowState.Maximized Then
                State = WindowStates.Maximized
            ElseIf Window.WindowState = FormWindowState.Normal Then
                State = WindowStates.Normal
                Top = Window.Top
                Left = Window.Left
                Width = Window.Width
                Height = Window.Height
            End If
        End Sub
    End Class
End Module
