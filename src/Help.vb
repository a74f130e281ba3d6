' Opens the PDF user's guide at a named page by finding an installed reader through the registry
' App Paths entries and launching it with Shell. ShowContextHelp builds the command line itself
' and reports each failure with a message box rather than an exception: no reader, no guide beside
' the executable, or a failed launch.
Option Strict On
Option Explicit On

Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO

'''<summary>
''' Provides Help to the user (NOT currently using MS Help Files).
''' </summary>
Module Help

    ''' <summary>
    ''' Shows help content specific to the current user controls.
    ''' Currently using Adobe Reader, so to find the page, the user
    ''' needs to know the named destination of each PDF page.
    ''' </summary>
    ''' <param name="NamedDestination">The named destination to find.</param>
    Public Sub ShowContextHelp(ByVal NamedDestination As String)
        Dim sCmd As String
        Dim sPdfApp As String
        Dim sFullPDFHelpFile As String
        Dim sPDFHelpFile As String
        Dim sPdfAppExists As String
        Dim iShell As Integer
        Dim e As Exception
        Dim sQuote As String = CStr(Chr(34))
        Dim sMsg As String

        sFullPDFHelpFile = System.Windows.Forms.Application.StartupPath & "\NoteFiler 1.0 User's Guide.pdf"
        ' Dir returns an empty string when the file is absent, so sPDFHelpFile serves only as an
        ' existence check while sFullPDFHelpFile carries the path into the command.
        sPDFHelpFile = Dir(sFullPDFHelpFile, FileAttribute.Normal)

        ' An empty result from the first App Paths lookup falls through to the second key, and Dir
        ' then confirms that the registered executable exists.
        sPdfApp = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\AcroRd32.exe", "", ""))
        If (sPdfApp = "") Then
            'Try Acrobat Pro
            sPdfApp = CStr(Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\App Paths\Acrobat.exe", "", ""))
        End If

        sPdfAppExists = CStr(Dir(sPdfApp, FileAttribute.Normal))

        If (sPdfAppExists <> "") Then
            If (sPDFHelpFile <> "") Then
                sCmd = sQuote & sPdfApp & sQuote
                sCmd &= " /A " & sQuote & "zoom=" & iPDFZoom & "&"
                ' The destination gets an ND_ prefix, loses any double quotes so it cannot end the
                ' quoted argument early, and is cut to 31 characters; "Search" becomes ND_Search.
                sCmd &= "nameddest=" & Left(Replace("ND_" & NamedDestination, sQuote, ""), 31) & sQuote & " "
                sCmd &= sQuote & sFullPDFHelpFile & sQuote
                Try
                    iShell = Shell(sCmd, AppWinStyle.NormalFocus)
                Catch e
                    iShell = -1
                End Try
                ' Shell returns the started process ID, so zero or below, including the -1 set
                ' when Shell throws, counts as failure.
                If (iShell <= 0) Then
                    MsgBox("An error occurred when trying to display help. There are two possible causes:" & vbCrLf & vbCrLf & _
                    "1. The PDF reader could not be opened. (SOLUTION: Reinstall your PDF reader or re-specify it.)" & vbCrLf & _
                    "2. The SKY Index User's Guide could not be opened. (SOLUTION: Reinstall SKY Index)")
                End If
            Else
                MsgBox("Help could not be displayed because SKY Index could not locate the SKY Index User's Guide " & _
                       "(SOLUTION: Reinstall SKY Index)")
            End If
        Else
            sMsg = "A PDF reader is required to display Filer's Help content." & vbCrLf & vbCrLf
            sMsg &= "SKY Index could not find either 'Adobe Reader' or 'Adobe Acrobat' on your computer." & vbCrLf
            sMsg &= "You can download the FREE Adobe Reader from Adobe's website: www.adobe.com/reader/" & vbCrLf
            sMsg &= "Please note that only the free Adobe Reader or Adobe's Acrobat program will display" & vbCrLf
            sMsg &= "Filer's help because other PDF readers do not include the appropriate commands." & vbCrLf
            MsgBox(sMsg, MsgBoxStyle.Information, "Help Requires Adobe Reader")
        End If

    End Sub

End Module
