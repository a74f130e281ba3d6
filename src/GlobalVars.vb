' Holds the application-wide state and helper routines that the rest of the program reaches
' without qualification: shared colors, fonts, editor references, dialogs and the recent-files
' list. Dialogs are declared WithEvents so that their QueryFilerData requests are answered here
' with frmMain.fDB, and MRU saves are routed into Preferences. Theme colors are written to and
' read back from a key=value text file in the user data folder. Template edits are pushed into
' every article that uses the template, inside one database transaction, while a progress bar on
' frmMain is driven. Many helpers read or write controls on frmMain directly, so that form must
' already exist when they are called.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.Runtime.InteropServices.Marshal

''' <summary>
''' As a Module, every member below is shared project-wide and has exactly one instance for the
''' whole run.
''' </summary>
Module GlobalVars
	'-------------------------------------------------
	Public Enum ReleaseType
		''' <summary>
		''' ReleaseType and ProductEditions both name Pro and Lite but with opposite numeric values,
		''' so the two must never be converted through their Integer values.
		''' </summary>
		Pro = 0
		Lite = 1
	End Enum
	Public Const gcLiteLimit As Integer = 50
	''' <summary>
	''' This marker stands in for a CRLF pair in stored text; ConvertCRLFs, RestoreCRLFs,
	''' EncodeContents and UnencodeContents all rely on it, so changing it breaks reading of text
	''' already encoded with the old marker.
	''' </summary>
	Public Const EncodedNewline As String = "<:c:r:l:f:>"
	Public Const EncodedTab As String = "<:t:a:b:>"
	''' <summary>
	''' This compile-time edition is separate from gcEdition below, and CheckForUpdate consults only
	''' gcEdition, so the two can disagree.
	''' </summary>
	Public Const gcProductEdition As GlobalVars.ProductEditions = GlobalVars.ProductEditions.Lite

	Public Enum ProductEditions
		Lite = 0
		Pro = 1
	End Enum

	''' <summary>
	''' One entry of the downloaded update list, filled by CheckForUpdate from a "|"-separated
	''' record; Major, Minor and Build stay 0 when the version part is not numeric.
	''' </summary>
	Public Structure ProductInfo
		Dim Name As String
		Dim Version As String
		Dim Edition As String	' examples: "Lite" or "Pro"
		Dim Major As Integer
		Dim Minor As Integer
		Dim Build As Integer
		Dim UpdateURL As String
		Dim ChangeLogURL As String
		Dim WhatsNewURL As String
	End Structure


	'---------------------------------------------------------------
	'Default Cabinet
	Public Const gDefaultCabinetText As String = "Default Cabinet: Press F2 or choose Edit>Rename to rename this label"

	Public Const gGenerateNewID As Integer = -1
	'---------------------------------------------------------------
	'Ownder-drawn ListBox Globals

	Public gLostFocusColor As Color = Color.FromArgb(243, 243, 243)
	Public gBackgroundColor As Color = Color.FromArgb(233, 235, 240)
	Public gDontDrawColor As Color = Color.FromArgb(255, 255, 254)
	Public gDarkGray As Color = Color.FromArgb(100, 100, 100)

	''' <summary>
	''' Fixed four-slot array indexed 0 to 3; each slot is Nothing until assigned elsewhere.
	''' </summary>
	Public gFilerListbox(0 To 3) As FilerListBox
	'---------------------------------------------------------------
	'Workspace
	Public gWorkspaceColor As Color = Color.FromArgb(179, 195, 211)

	'---------------------------------------------------------------
	'Gradient Tabcontrol
	Public gGradientBackColor1 As Color = Color.FromArgb(250, 250, 250)
	Public gGradientBackColor2 As Color = Color.FromArgb(200, 200, 220)
	Public gSelectedGradientBackColor1 As Color = Color.FromArgb(210, 210, 240)
	Public gSelectedGradientBackColor2 As Color = Color.FromArgb(170, 170, 210)

	'---------------------------------------------------------------
	'Templates
	Public goLocalTemplates As Templates = Nothing

	'---------------------------------------------------------------
	Public Sub UpdateAfterThemeChange()
		'---------------------------------------------------------------
		'Update the entire UI after a color theme changes
		'---------------------------------------------------------------

		frmMain.UpdateAfterThemeChange()
	End Sub


	'---------------------------------------------------------------
	'Report globals
	Public goReportGen As ReportGeneration = Nothing
	''' <summary>
	''' Declared Nothing here; DeleteField and the template-update routines use frmMain.txtConverter
	''' as their scratch editor, not this reference.
	''' </summary>
	Public goConverter As RichTextBox = Nothing
	Public goReportOpts As New ReportOptions()

	'---------------------------------------------------------------
	'Contains the current control, labeled as a RichTextBox
	Public goCurStyledTextEditor As RichTextBox = Nothing
	'---------------------------------------------------------------
	'Contains the current editor control
	Public goCurEditor As RichTextBox = Nothing

	'---------------------------------------------------------------
	'Define global color themes variable
	Public gColorThemes As ColorThemes = New ColorThemes

	''' <summary>
	''' These Font objects are created once and shared, so disposing one from any caller would leave
	''' every other user holding a disposed font.
	''' </summary>
	Public goProgramFont As New System.Drawing.Font("Arial", 10)
	Public goLabelFont As New System.Drawing.Font("Arial", 10, Drawing.FontStyle.Bold)

	Public gStartupFile As String = ""

	''' <summary>
	''' Starts as None until a list or editor records which kind of item holds focus.
	''' </summary>
	Public gFocusItem As FocusItem = FocusItem.None
	Public Enum FocusItem
		Cabinet
		Drawer
		Folder
		Item
		Contents
		None
	End Enum
	''' <summary>
	''' Because these are WithEvents, the Handles clauses below follow whatever form instance is
	''' assigned, and assigning a new instance rewires the handlers automatically.
	''' </summary>
	Public WithEvents dlgMoveToForm As frmMoveTo
	Public WithEvents dlgFindReplace As frmReplace

	''' <summary>
	''' Created when the module initialises; its SaveRecentFiles event is handled by
	''' MRU_SaveRecentFiles, which persists the list through Preferences.
	''' </summary>
	Public WithEvents MRU As New MRU_List()

	''' <summary>
	''' Starts at -1 until a move target parent is recorded.
	''' </summary>
	Public gLastMoveToParentID As Integer = -1

	'---------------------------------------------------------------
	Public gcEdition As ReleaseType = ReleaseType.Pro

	Public gUserCancelled As Boolean = False
	Public gThemeColors As ThemeColors = New ThemeColors
	'---------------------------------------------------------------
	Private Structure DeletedFieldInfo
		Dim OldField As String
		Dim NewField As String
		Dim Delete As Boolean
		Dim OldFieldIndex As Integer
		Dim NewFieldIndex As Integer
	End Structure
	Public gClosing As Boolean = False

	''' <summary>
	''' Eighteen ThemeColor members, each holding Hue, Sat and Lum; Save writes all eighteen and
	''' Restore reads the same eighteen keys back, so a new member must be added to both methods.
	''' </summary>
	Public Class ThemeColors
		Public FaceDown As New ThemeColor(141, 200, 210)
		Public FaceHover As New ThemeColor(141, 200, 230)
		Public FaceNormal As New ThemeColor(141, 200, 228)
		Public FaceDisabled As New ThemeColor(141, 1, 230)
		Public BorderNormal As New ThemeColor(141, 200, 130)
		Public BorderDisabled As New ThemeColor(160, 1, 159)
		Public BorderWithFocus As New ThemeColor(141, 200, 130)
		Public ToolbarFace As New ThemeColor(141, 200, 227)
		Public ToolbarFaceDisabled As New ThemeColor(141, 1, 230)
		Public TextNormal As New ThemeColor(141, 200, 65)
		Public TextDisabled As New ThemeColor(141, 1, 65)
		Public ControlHover As New ThemeColor(141, 200, 239)
		Public ControlDown As New ThemeColor(141, 200, 235)
		Public TextBackColor As New ThemeColor(141, 200, 239)
		Public TextBackColorDisabled As New ThemeColor(141, 1, 230)
		Public DialogBackColor As New ThemeColor(141, 200, 231)
		Public DialogBackColor2 As New ThemeColor(141, 200, 231)
		Public GroupBackColor As New ThemeColor(141, 200, 229)
		''' <summary>
		''' Writes two files: a key=Hue,Sat,Lum line per color to Save.FilerTheme in the user data
		''' folder, then the same values as VB constructor expressions to a second file.
		''' </summary>
		Sub Save()
			' Opening the StreamWriter with only a path overwrites any existing theme file instead
			' of appending to it.
			Dim SW As New System.IO.StreamWriter(UserDataFolder() & "\Save.FilerTheme")

			With BorderDisabled
				SW.WriteLine("BorderDisabled=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With BorderNormal
				SW.WriteLine("BorderNormal=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With BorderWithFocus
				SW.WriteLine("BorderWithFocus=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With ControlDown
				SW.WriteLine("ControlDown=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With ControlHover
				SW.WriteLine("ControlHover=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With DialogBackColor
				SW.WriteLine("DialogBackColor=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With DialogBackColor2
				SW.WriteLine("DialogBackColor2=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With FaceDisabled
				SW.WriteLine("FaceDisabled=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With FaceDown
				SW.WriteLine("FaceDown=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With FaceHover
				SW.WriteLine("FaceHover=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With FaceNormal
				SW.WriteLine("FaceNormal=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With GroupBackColor
				SW.WriteLine("GroupBackColor=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With TextBackColor
				' The keys for TextBackColor and TextBackColorDisabled are TextBackground and
				' TextBackgroundDisabled, not the field names; Restore matches these same keys, so
				' both sides must change together.
				SW.WriteLine("TextBackground=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With TextBackColorDisabled
				SW.WriteLine("TextBackgroundDisabled=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With TextDisabled
				SW.WriteLine("TextDisabled=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With TextNormal
				SW.WriteLine("TextNormal=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With ToolbarFace
				SW.WriteLine("ToolbarFace=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			With ToolbarFaceDisabled
				SW.WriteLine("ToolbarFaceDisabled=" & .Hue & "," & .Sat & "," & .Lum)
			End With
			SW.Close()
			SW = Nothing

			' This path has no folder, so the file lands in the current working directory; it
			' holds comma-separated New ThemeColor(...) expressions in the same order as above,
			' with a " _" line continuation after every third and a trailing ", " at the end.
			SW = New System.IO.StreamWriter("SaveCode.FilerTheme")

			With BorderDisabled
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With BorderNormal
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With BorderWithFocus
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Write(" _" & vbCrLf)
			With ControlDown
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With ControlHover
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With DialogBackColor
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Write(" _" & vbCrLf)
			With DialogBackColor2
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With FaceDisabled
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With FaceDown
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Write(" _" & vbCrLf)
			With FaceHover
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With FaceNormal
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With GroupBackColor
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Write(" _" & vbCrLf)
			With TextBackColor
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With TextBackColorDisabled
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With TextDisabled
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Write(" _" & vbCrLf)
			With TextNormal
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With ToolbarFace
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			With ToolbarFaceDisabled
				SW.Write("New ThemeColor(" & .Hue & "," & .Sat & "," & .Lum & ")")
			End With
			SW.Write(", ")
			SW.Close()
			SW = Nothing
		End Sub
		''' <summary>
		''' Reads Save.FilerTheme line by line and overwrites the matching member's Hue, Sat and
		''' Lum; keys that match no Case are ignored, and a key that appears twice keeps its last
		''' value. The file must exist, because the reader is opened before the Try, and the Finally
		''' closes it even when a value fails to convert.
		''' </summary>
		Sub Restore(ByVal Index As Integer)
			Dim SR As New System.IO.StreamReader(UserDataFolder() & "\Save.FilerTheme")
			Dim Line As String
			Dim P() As String
			Dim Nums() As String
			Try
			While Not SR.EndOfStream
				Line = SR.ReadLine
				P = Split(Line, "=")
				' Padding to two elements gives P(1) even when a line has no "=", and anything
				' after a second "=" is dropped; for example "FaceDown=1,2,3" gives
				' P(0)="FaceDown" and P(1)="1,2,3".
				ReDim Preserve P(0 To 1)
				Nums = Split(P(1), ",")
				' The match is case-sensitive and exact, so the keys must be spelled as Save
				' writes them.
				Select Case P(0)
					Case "FaceDown"
						With FaceDown
							' The strings are converted implicitly on assignment; a non-numeric
							' part raises an exception that leaves the loop with the remaining
							' lines unread.
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "FaceHover"
						With FaceHover
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "FaceNormal"
						With FaceNormal
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "FaceDisabled"
						With FaceDisabled
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "BorderNormal"
						With BorderNormal
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "BorderDisabled"
						With BorderDisabled
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "BorderWithFocus"
						With BorderWithFocus
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "ToolbarFace"
						With ToolbarFace
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "ToolbarFaceDisabled"
						With ToolbarFaceDisabled
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "TextNormal"
						With TextNormal
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "TextDisabled"
						With TextDisabled
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "TextBackground"
						With TextBackColor
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "TextBackgroundDisabled"
						With TextBackColorDisabled
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "DialogBackColor"
						With DialogBackColor
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "DialogBackColor2"
						With DialogBackColor2
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "GroupBackColor"
						With GroupBackColor
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "ControlDown"
						With ControlDown
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
					Case "ControlHover"
						With ControlHover
							.Hue = Nums(0)
							.Sat = Nums(1)
							.Lum = Nums(2)
						End With
				End Select
			End While
			Finally
			SR.Close()
			End Try

		End Sub
	End Class
	'---------------------------------------------------------------
	Public Function ColorFromHSV(ByVal hue As Double, ByVal saturation As Double, ByVal value As Double) As Color
		Dim hi As Integer
		Dim f As Double
		Dim v As Integer
		Dim p As Integer
		Dim q As Integer
		Dim t As Integer

		Try
			' A hue of 360 gives Floor(6) Mod 6 = 0, so it lands in the same sector as 0.
			hi = Convert.ToInt32(Math.Floor(hue / 60)) Mod 6
			f = hue / 60 - Math.Floor(hue / 60)

			' Value is scaled to 0..255 here, so inputs above 1 produce channels above 255;
			' FromArgb then throws and the Catch returns black.
			value = value * 255
			v = Convert.ToInt32(value)
			p = Convert.ToInt32(value * (1 - saturation))
			q = Convert.ToInt32(value * (1 - f * saturation))
			t = Convert.ToInt32(value * (1 - (1 - f) * saturation))

			If hi = 0 Then
				Return Color.FromArgb(255, v, t, p)
			ElseIf hi = 1 Then
				Return Color.FromArgb(255, q, v, p)
			ElseIf hi = 2 Then
				Return Color.FromArgb(255, p, v, t)
			ElseIf hi = 3 Then
				Return Color.FromArgb(255, p, q, v)
			ElseIf hi = 4 Then
				Return Color.FromArgb(255, t, p, v)
			Else
				Return Color.FromArgb(255, v, p, q)
			End If

		Catch ex As Exception
			' Any conversion or range error falls back to opaque black instead of raising.
			Return Color.Black
		End Try

	End Function

	'--------------------------------------------------------------
	Public Sub CenterFormOverMainWindow(ByVal f As Windows.Forms.Form)
		' The center point is found with integer halves, and CInt rounds .5 to the nearest even
		' number; the form is not clamped to the screen, so a large dialog can extend past the
		' edges.
		Dim U As Integer = frmMain.Left + CInt(frmMain.Width / 2)
		Dim V As Integer = frmMain.Top + CInt(frmMain.Height / 2)
		'move the form to the center of the main window
		f.Left = U - CInt(f.Width / 2)
		f.Top = V - CInt(f.Height / 2)
	End Sub

	''' <summary>
	''' Labels longer than 20 characters are cut at the last space inside the first 20 characters,
	''' otherwise hard at 20, then " …" is appended. Example: "The quick brown fox jumps" has its
	''' last space at index 19, giving "The quick brown fox …". A space only at index 0 does not
	''' count, because LastSpaceIdx must be above 0.
	''' </summary>
	Public Function AbbreviateLabel(ByVal Label As String) As String
		'if greater than 20 chars, trunate starting at a space
		If (Label.Length > 20) Then
			Dim LastSpaceIdx As Integer = Label.Substring(0, 20).LastIndexOf(" ")
			If (LastSpaceIdx > 0) Then
				Label = Label.Substring(0, LastSpaceIdx) + " …"
			Else
				Label = Label.Substring(0, 20) + " …"
			End If
		End If
		Return Label
	End Function

	''' <summary>
	''' Returns the folder holding FileName, without a trailing separator; for example C:\Docs\a.txt
	''' gives C:\Docs.
	''' </summary>
	Public Function FolderGivenFullPath(ByVal FileName As String) As String
		Dim FI As New System.IO.FileInfo(FileName)

		If Not IsNothing(FI) Then
			Return FI.DirectoryName
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' The dialog asks for the database through a ByRef argument; handing back frmMain.fDB makes
	''' both dialogs work on the database the main window has open.
	''' </summary>
	Private Sub mMoveToForm_QueryFilerData(ByRef FilerDB As FilerDatabase) Handles dlgMoveToForm.QueryFilerData
		FilerDB = frmMain.fDB
	End Sub

	Private Sub FindReplace_QueryFilerData(ByRef fDB As FilerDatabase) Handles dlgFindReplace.QueryFilerData
		fDB = frmMain.fDB
	End Sub

	''' <summary>
	''' Copies the MRU list's string form into Preferences and then saves every preference, not just
	''' the recent files.
	''' </summary>
	Private Sub MRU_SaveRecentFiles() Handles MRU.SaveRecentFiles
		Preferences.iRecentFiles = MRU.PreferencesString()
		SavePreferences()
	End Sub
	''' <summary>
	''' Enabling depends on the exact text "Can't Undo"; any other description, including a reworded
	''' empty-state text, leaves both the menu item and the toolbar button enabled.
	''' </summary>
	Sub UpdateUndoMenuItem(ByVal UndoObj As Undo)
		With frmMain
			.miUndo.Text = UndoObj.NextUndoActionDescription
			If .miUndo.Text = "Can't Undo" Then
				.miUndo.Enabled = False
				.tbUndo.Enabled = False
			Else
				.miUndo.Enabled = True
				.tbUndo.Enabled = True
			End If
		End With
	End Sub

	''' <summary>
	''' Same rule as UpdateUndoMenuItem, keyed on the exact text "Can't Redo".
	''' </summary>
	Sub UpdateRedoMenuItem(ByVal UndoObj As Undo)
		With frmMain
			.miRedo.Text = UndoObj.NextRedoActionDescription
			If .miRedo.Text = "Can't Redo" Then
				.miRedo.Enabled = False
				.tbRedo.Enabled = False
			Else
				.miRedo.Enabled = True
				.tbRedo.Enabled = True
			End If
		End With
	End Sub

	''' <summary>
	''' Removes only the last extension and keeps the folder: C:\a\x.tar.gz gives C:\a\x.tar, and a
	''' name with no extension comes back unchanged with its folder. A Nothing path returns an empty
	''' string without touching the file system.
	''' </summary>
	Function StripFilenameExtension(ByVal FullPath As String) As String
		If Not IsNothing(FullPath) Then
			Dim FI As System.IO.FileInfo
			FI = My.Computer.FileSystem.GetFileInfo(FullPath & "")
			Dim Folder As String
			Dim FNameOnly As String
			Dim Extension As String
			Folder = FI.DirectoryName
			FNameOnly = FI.Name
			Extension = FI.Extension
			FNameOnly = FNameOnly.Substring(0, FNameOnly.Length - Extension.Length)
			Return Folder & "\" & FNameOnly
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' Only the CRLF marker is restored; the tab, lone CR and lone LF markers that EncodeContents
	''' writes are left in place.
	''' </summary>
	Function RestoreCRLFs(ByVal Text As String) As String
		Return Text.Replace(EncodedNewline, vbCrLf)
	End Function

	''' <summary>
	''' Only CRLF pairs are encoded; lone CR or LF characters and tabs pass through unchanged,
	''' unlike EncodeContents.
	''' </summary>
	Function ConvertCRLFs(ByVal Text As String) As String
		Return Text.Replace(vbCrLf, EncodedNewline)
	End Function

	''' <summary>
	''' SizeF.ToSize truncates, so a measured height of 12.7 returns 12.
	''' </summary>
	Function MeasureStringHeight(ByVal g As Graphics, ByVal Text As String, ByVal f As Font) As Integer
		Return g.MeasureString(Text, f).ToSize().Height
	End Function

	Function MeasureStringWidth(ByVal g As Graphics, ByVal Text As String, ByVal f As Font) As Integer
		Return g.MeasureString(Text, f).ToSize().Width
	End Function

	''' <summary>
	''' Builds a file-name suffix of a space, "(", yyyyMMdd, "-", HHmmss and ")", with every part
	''' but the year padded to two digits.
	''' </summary>
	Function FileTimeStamp() As String
		Dim Stamp As Date = Now
		Return " (" & Stamp.Year & Format(Stamp.Month, "00") & Format(Stamp.Day, "00") & "-" & Format(Stamp.Hour, "00") & Format(Stamp.Minute, "00") & Format(Stamp.Second, "00") & ")"
	End Function

	''' <summary>
	''' The TimeStamp_Get functions read fixed 1-based positions from the layout TimeStamp_Create
	''' writes: year 1-4, month 6-7, day 9-10, hour 12-13, minute 15-16, seconds 18-19. Mid does not
	''' raise when the start is past the end, so a short stamp returns an empty or shortened string
	''' rather than the default.
	''' </summary>
	Function TimeStamp_GetYear(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim Year As String = "1900"
		Year = Mid(TimeStamp, 1, 4)
		Return Year
	End Function

	Function TimeStamp_GetMonth(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim Month As String = "01"
		Month = Mid(TimeStamp, 6, 2)
		Return Month
	End Function

	Function TimeStamp_GetDay(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim Day As String = "01"
		Day = Mid(TimeStamp, 9, 2)
		Return Day
	End Function

	Function TimeStamp_GetHour(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim Day As String = "00"
		Day = Mid(TimeStamp, 12, 2)
		Return Day
	End Function

	Function TimeStamp_GetMinutes(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim Day As String = "00"
		Day = Mid(TimeStamp, 15, 2)
		Return Day
	End Function

	Function TimeStamp_GetDate(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim D As String = "1900-01-01"
		D = Mid(TimeStamp, 1, 10)
		Return D
	End Function

	''' <summary>
	''' Builds a month/day/year string from the stamp parts and wraps it in # as a VB date literal;
	''' if the Format call throws, the #1/1/1900# default is returned.
	''' </summary>
	Function TimeStamp_GetDateInVBFormat(ByVal TimeStamp As String) As String
		Dim DateInVBFormat As String = "#1/1/1900#"
		Try
			DateInVBFormat = "#" & Format(TimeStamp_GetMonth(TimeStamp) & "/" & TimeStamp_GetDay(TimeStamp) & "/" & TimeStamp_GetYear(TimeStamp), "M/d/yyyy") & "#"
		Catch ex As Exception

		End Try
		Return DateInVBFormat
	End Function

	''' <summary>
	''' Characters 12 to 19 give HH:mm:ss in the TimeStamp_Create layout.
	''' </summary>
	Function TimeStamp_GetTime(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim T As String = "00:00:00"
		T = Mid(TimeStamp, 12, 8)
		Return T
	End Function

	Function TimeStamp_GetSeconds(ByVal TimeStamp As String) As String
		On Error Resume Next
		Dim s As String = "00"
		s = Mid(TimeStamp, 18, 2)
		Return s
	End Function

	''' <summary>
	''' Zero-padded fields and a 24-hour clock make these stamps sort as text in time order, and the
	''' Get functions above depend on this exact character layout.
	''' </summary>
	Function TimeStamp_Create() As String
		Return Format(Now, "yyyy-MM-dd HH:mm:ss.000")
	End Function

	''' <summary>
	''' Removes one field from an article's encoder, asking the user first what to do with its text.
	''' The answer is stored on the template field, so later articles reuse it without another
	''' prompt. With Keep, the deleted text is added as a new paragraph after the chosen field's
	''' text, but only if that field exists in this article; otherwise it is lost when the field is
	''' deleted.
	''' </summary>
	Private Sub DeleteField(ByVal FieldIdx As Integer, ByVal ContentsFields As FieldEncoderAndDecoder, ByVal FieldName As String, ByVal t As Templates.Template)
		' An article that never had this field is left untouched, and no prompt is shown for it.
		Dim ThisFieldIdx As Integer = ContentsFields.FieldIndexGivenName(FieldName)

		If (ThisFieldIdx <> -1) Then
			If (t.Fields(FieldIdx).DeletedAction = Templates.TemplateField.DeleteActions.NotSet) Then
				'ask what to do with this field
				frmDeletedFieldAction.LoadFields(t, FieldName)
				frmDeletedFieldAction.ShowDialog(frmMain)
				t.Fields(FieldIdx).DeletedAction = frmDeletedFieldAction.Action
				If (frmDeletedFieldAction.Action = Templates.TemplateField.DeleteActions.Keep) Then
					t.Fields(FieldIdx).AppendToFieldName = frmDeletedFieldAction.KeepFieldName
				End If
			End If


			If (t.Fields(FieldIdx).DeletedAction = Templates.TemplateField.DeleteActions.Keep) Then
				'if deleted field is to be appended to another field, 
				'and the field to be appended to is the next one in the ContentsFields or exists,
				'then prepend it to this field
				Dim AppendToFieldIdx As Integer = ContentsFields.FieldIndexGivenName(t.Fields(FieldIdx).AppendToFieldName)

				If (AppendToFieldIdx <> -1) Then
					Dim x As String = RTF_Subs.StripRTFWrapper(ContentsFields(ThisFieldIdx).RTF)
					Dim y As String = RTF_Subs.StripRTFWrapper(ContentsFields(AppendToFieldIdx).RTF)
					' Both parts are stripped of their RTF wrapper and rejoined under one header,
					' so target text "A" and deleted text "B" become a single document of "A", a
					' paragraph break, then "B".
					y = RTF_Subs.RTFIntro & y & "\par " & x & "}"
					Dim LocalEditor As RichTextBox = frmMain.txtConverter
					' The scratch editor is cleared first so that its Rtf afterwards holds only
					' the merged text, normalised by the RichTextBox.
					LocalEditor.Clear()
					LocalEditor.SelectedRtf = RTF_Subs.FixEnDashAndOther_RE_Problems(y)
					ContentsFields(AppendToFieldIdx).RTF = LocalEditor.Rtf
					' The deleted field is emptied before Delete so its text cannot survive in the
					' article.
					ContentsFields(ThisFieldIdx).RTF = ""
				End If
			End If
			ContentsFields.Delete(FieldName)
		End If

	End Sub

	''' <summary>
	''' Pushes a template's field changes into every article stored with that template name, all
	''' under one transaction and the caller's undo ID. For each article it adds new fields, renames
	''' or deletes changed ones, then reorders to template order, and it writes back only articles
	''' that actually changed.
	''' </summary>
	Sub UpdateContentsWithAttachedTemplates(ByVal fDB As FilerDatabase, ByVal t As Templates.Template, ByVal UndoID As Integer)
		'Finds those articles that is attached to this template and updates their contents 
		' and fields/field order
		If Not IsNothing(t) Then
			Dim n As String = t.TemplateName
			Dim ErrMsg As String = ""
			' The template name is escaped and quoted by the database layer before it goes into
			' the SQL text.
			Dim DT As DataTable = fDB.ExecuteQuery("SELECT ID, Contents FROM FilerData WHERE Template = " & fDB.DB.EscapedQuotedString(n), ErrMsg)
			If Not IsNothing(DT) Then
				If ErrMsg = "" Then
					If DT.Rows.Count > 0 Then
						StartProgress("Updating all articles for modified template...", DT.Rows.Count)
						' The transaction spans every row, so the whole update commits together at
						' EndTransaction.
						fDB.BeginTransaction()
						Dim fed As New FieldEncoderAndDecoder
						' One encoder instance is reused; each row's Contents is split into it
						' before any edits are made.
						For Row As Integer = 0 To DT.Rows.Count - 1
							UpdateProgress(Row + 1)
							Dim iID As Integer = CInt(DT.Rows(Row)(0))
							Dim Contents As String = DT.Rows(Row)(1)
							Dim Changed As Boolean = False

							fed.SplitIntoFields(Contents)
							'Look for new fields and add those.
							For i As Integer = 0 To t.Fields.Count - 1
								If (t.Fields(i).Added) Then
									'create a new field
									fed.Add(t.Fields(i).Name, "")
									Changed = True
								End If
							Next
							'Next, spin through the template's fields and find those that are renamed
							'backwards so as not to mess idx of deleted fields
							For i As Integer = t.Fields.Count - 1 To 0 Step -1
								If (t.Fields(i).Renamed) Then
									'change the field's name
									fed.RenameField(t.Fields(i).OriginalName, t.Fields(i).Name)
									Changed = True
								ElseIf (t.Fields(i).Deleted) Then
									DeleteField(i, fed, t.Fields(i).Name, t)
									Changed = True
								End If
							Next
							'the template's fields are kept in t order, which matches the order
							'that the FieldEncoderAndDecoder will create the rtf string from a join operation
							Dim NewOrder() As String = Nothing
							' NewOrder lists the non-deleted template field names in template
							' order; if every field is deleted, it stays Nothing when passed to
							' ChangeOrder.
							Dim xtx As Integer = 0
							For i As Integer = 0 To t.Fields.Count - 1
								If Not t.Fields(i).Deleted Then
									ReDim Preserve NewOrder(0 To xtx)
									NewOrder(xtx) = t.Fields(i).Name
									xtx += 1
								End If
							Next
							' The ChangeOrder call is written first and VB's Or does not
							' short-circuit, so the reorder always runs even when Changed is
							' already True.
							Changed = fed.ChangeOrder(NewOrder) Or Changed
							If (Changed) Then
								fDB.PutContents(iID, fed.JoinFields, "", UndoID, ErrMsg)
							End If
						Next
						fDB.EndTransaction()
						EndProgress("Update complete.")
					End If
				End If
				DT.Dispose()
				DT = Nothing
			End If

		End If
	End Sub
	''' <summary>
	''' Alternative template update that opens its own undo step, leaves articles whose fields
	''' already match the template by name and position untouched, and rebuilds all other articles
	''' as a fresh encoder in template order. Choices about removed fields are gathered once and
	''' reused for every row, and the open editor is refreshed at the end if its item uses this
	''' template.
	''' </summary>
	Sub UpdateContentsWithAttachedTemplates_orig(ByVal fDB As FilerDatabase, ByVal t As Templates.Template)
		'*Finds those articles that is attached to this template and updates their contents 
		'*If any of the article's contents do not conform to the template's fields

		If Not IsNothing(t) Then
			Dim n As String = t.TemplateName
			Dim ErrMsg As String = ""
			Dim DT As DataTable = fDB.ExecuteQuery("SELECT ID, Contents FROM FilerData WHERE Template = " & fDB.DB.EscapedQuotedString(n), ErrMsg)
			Dim CanUseQuickUpdate As Boolean = True
			Dim ThisUndoID As Integer = fDB.Undo.GetUndoID("Update attached Templates")
			Dim DeletedFields() As DeletedFieldInfo = Nothing
			Dim NumDeletedFields As Integer = 0

			If Not IsNothing(DT) Then
				If ErrMsg = "" Then
					If DT.Rows.Count > 0 Then
						StartProgress("Updating all articles for modified template...", DT.Rows.Count)
						fDB.BeginTransaction()
						Dim fed As New FieldEncoderAndDecoder
						For Row As Integer = 0 To DT.Rows.Count - 1
							UpdateProgress(Row + 1)
							Dim iID As Integer = CInt(DT.Rows(Row)(0))
							Dim Contents As String = DT.Rows(Row)(1)
							CanUseQuickUpdate = True
							fed.SplitIntoFields(Contents)
							'Test to see if the Template's field names are the same as the article's
							'If they are not, we by necessity have to align the template field names with the
							'appropriate article fields. We find the field in the articles field list that should
							'correspond to the same field in the template and add that contents to the fields
							'to be added to the article's contents.

							'If they are the same AND the article has the same number of fields as the template,
							'then we can use the faster PutContents() in updating the article's contents in the db.
							'Otherwise we must create a new updated contents that FilerDB.PutContents()

							If fed.Count = t.Fields.Count Then
								For tfi As Integer = 0 To t.Fields.Count - 1
									If t.Fields(tfi).Name <> fed(tfi).FieldName Then
										CanUseQuickUpdate = False
										Exit For
									End If
								Next
							Else
								CanUseQuickUpdate = False
							End If

							If CanUseQuickUpdate = False Then
								'The templated fields do not match with the articles fields.
								'We must create a new fed with aligned fields and bypassing attempts
								'to change the contents through RichTextBoxes

								Dim NewFED As New FieldEncoderAndDecoder
								Dim NewFieldIdx As Integer
								Dim OldFieldIdx As Integer

								'Spin through the templated fields and find those that fields in
								'the article's contents that best match them. We will create an entirely
								'new fed for the article from what we know of the fields in the old fed
								'and the template information.
								For tfi As Integer = 0 To t.Fields.Count - 1
									' Fields are added in template order; a template field the
									' article lacks gets empty RTF, and article fields the
									' template lacks are not copied here.
									OldFieldIdx = fed.FieldIndexGivenName(t.Fields(tfi).Name)
									If OldFieldIdx <> -1 Then
										NewFED.Add(t.Fields(tfi).Name, fed(OldFieldIdx).RTF)
									Else
										NewFED.Add(t.Fields(tfi).Name, RTF_Subs.MakeRTF(""))
									End If
								Next
								'Now, find any fields in the article's fed that do not exist in the template 
								'fed. These are fields that have been deleted after the article was created.
								'We need to handle them somehow in the new article's fed that we will create.
								'We do this by asking the user what to do with them:
								'  Should they be discarded?
								'  Should they be moved to the beginning of another field?
								'Once fixed, the new fed will have all of the fields of the template with the 
								'content from the updated article. (Or aligned and appropriate.)

								'Since the DeletedField()() variable will be identical for each article, we 
								'We will check to see if the variable has been set in the loop through the
								'fields of the new fed that will be created by the template.
								If Row = 0 Then

									' The deleted-field choices are collected only while the first
									' row is processed, and only for fields that hold text. Their
									' choices are then reused for every later row.
									For nfi As Integer = 0 To fed.Count - 1
										NewFieldIdx = NewFED.FieldIndexGivenName(fed(nfi).FieldName)
										If NewFieldIdx = -1 Then
											'create a new DeletedFieldOrderPair() element
											If Not RTF_Subs.RTFIsEmpty(fed(nfi).RTF) Then

												frmDeletedFieldAction.LoadFields(t, fed(nfi).FieldName)
												frmDeletedFieldAction.ShowDialog(frmMain)

												NumDeletedFields += 1
												ReDim Preserve DeletedFields(0 To NumDeletedFields - 1)

												'57544 The DeletedFields list didn't get cleared correctlty
												'between articles. Thus, if you deleted a field in an article
												'that didn't have entries in a deleted field, it would try to 
												'use the last non-blank deleted field as the field to clear and append
												'to. This led to text not being deleted from the deleted field, and
												'a total mismash of info in fields. Apparently the code works if the
												'the prior articles had deletions, and not otherwise.

												With DeletedFields(NumDeletedFields - 1)
													.OldField = fed(nfi).FieldName
													.NewField = frmDeletedFieldAction.KeepFieldName
													If (frmDeletedFieldAction.Action = Templates.TemplateField.DeleteActions.Discard) Then
														.Delete = True
													Else   ' Templates.TemplateField.DeleteActions.Keep
														.Delete = False
													End If
													.OldFieldIndex = fed.FieldIndexGivenName(.OldField)
													' This index is looked up once in the first row's
													' rebuilt encoder, and it stays valid for later rows
													' only because every rebuilt encoder follows the
													' same template order.
													.NewFieldIndex = NewFED.FieldIndexGivenName(.NewField)
												End With
											End If
										End If
									Next
								End If

								'Finally, we need to modify the article's fed so that it conforms to the
								'template's fed field names and contents
								If (NumDeletedFields > 0) Then
									For dfi As Integer = 0 To NumDeletedFields - 1
										' Discarded fields are skipped; since the rebuilt encoder
										' has no slot for them, their text is dropped. OldIdx is
										' looked up again per row, because a later article may
										' lack the field.
										If DeletedFields(dfi).Delete = True Then Continue For
										Dim OldIdx As Integer = fed.FieldIndexGivenName(DeletedFields(dfi).OldField)
										If OldIdx = -1 Then Continue For
										Dim NewStr As String = RTF_Subs.StripRTFWrapper(NewFED(DeletedFields(dfi).NewFieldIndex).RTF)
										Dim OldStr As String = RTF_Subs.StripRTFWrapper(fed(OldIdx).RTF)
										' Same merge as in DeleteField: the receiving field's
										' text, then a paragraph break, then the removed field's
										' text, normalised through the scratch editor.
										NewStr = RTF_Subs.RTFIntro & NewStr & "\par " & OldStr & "}"
										Dim LocalEditor As RichTextBox = frmMain.txtConverter
										LocalEditor.Clear()
										LocalEditor.SelectedRtf = RTF_Subs.FixEnDashAndOther_RE_Problems(NewStr)
										NewFED(DeletedFields(dfi).NewFieldIndex).RTF = LocalEditor.Rtf
									Next
								End If
								fDB.PutContents(iID, NewFED.JoinFields, "", ThisUndoID, ErrMsg)
							End If 'did not match
						Next ' row
						fDB.EndTransaction()
						EndProgress("Update complete.")
					End If ' Rows>0
				End If
				DT.Dispose()
				DT = Nothing
			End If ' not nothing dt
			' The database is updated first; the open editor is then refreshed from the stored
			' contents, with the template reloaded before SetContents.
			If frmMain.fDB.GetAttachedTemplate(ListboxSubs.CurrentID()) = n Then
				frmMain.txtContents.UpdateTemplate()
				frmMain.txtContents.SetContents(frmMain.fDB.GetContents(ListboxSubs.CurrentID(), n), ListboxSubs.CurrentID(), n)
			End If
		End If '   not nothing Template
	End Sub

	''' <summary>
	''' Returns a new Templates collection holding copies of the local templates first, then the
	''' global ones. With HideDuplicateGlobal, a global template whose name matches a local one is
	''' left out; for example, local {Memo} with global {Memo, Log} gives Memo (local) and then Log.
	''' </summary>
	Function GetLocalAndGlobalTemplates(ByVal fDB As FilerDatabase, ByVal IncludeGlobal As Boolean, ByVal IncludeLocal As Boolean, ByVal HideDuplicateGlobal As Boolean) As Templates
		Dim ts As Templates = Nothing
		Dim ErrMsg As String = ""

		Dim LocalTemplates As New Templates
		Dim GlobalTemplates As New Templates
		fDB.GetAllTemplates(LocalTemplates, Templates.TemplateLocations.LocalDB, ErrMsg)
		fDB.GetAllTemplates(GlobalTemplates, Templates.TemplateLocations.GlobalDB, ErrMsg)

		If Not IsNothing(LocalTemplates) And Not IsNothing(GlobalTemplates) Then
			'Create a templates object that includes all of the global templates
			'because we will need that to examine fields.
			ts = New Templates
			If (IncludeLocal) Then
				For i As Integer = 0 To LocalTemplates.Count - 1
					ts.Add(LocalTemplates(i).TemplateName, LocalTemplates(i).Fields.ToString, LocalTemplates(i).Notes, LocalTemplates(i).Creator, LocalTemplates(i).Created, LocalTemplates(i).Editor, LocalTemplates(i).Edited, LocalTemplates(i).Location, LocalTemplates(i).DefaultField, ErrMsg)
				Next
			End If

			If (IncludeGlobal) Then
				For i As Integer = 0 To GlobalTemplates.Count - 1
					' The source global objects are relabelled GlobalDB before copying, so each
					' added copy carries that location.
					GlobalTemplates(i).Location = Templates.TemplateLocations.GlobalDB
					If HideDuplicateGlobal Then
						If (LocalTemplates.TemplateIndexGivenName(GlobalTemplates(i).TemplateName) = -1) Then
							ts.Add(GlobalTemplates(i).TemplateName, GlobalTemplates(i).Fields.ToString, GlobalTemplates(i).Notes, GlobalTemplates(i).Creator, GlobalTemplates(i).Created, GlobalTemplates(i).Editor, GlobalTemplates(i).Edited, GlobalTemplates(i).Location, GlobalTemplates(i).DefaultField, ErrMsg)
						End If

					Else
						ts.Add(GlobalTemplates(i).TemplateName, GlobalTemplates(i).Fields.ToString, GlobalTemplates(i).Notes, GlobalTemplates(i).Creator, GlobalTemplates(i).Created, GlobalTemplates(i).Editor, GlobalTemplates(i).Edited, GlobalTemplates(i).Location, GlobalTemplates(i).DefaultField, ErrMsg)
					End If
				Next
			End If
		End If

		Return ts

	End Function

	''' <summary>
	''' Strips a trailing "_Copy", or a "_Copy" followed by a parenthesised positive number:
	''' "Notes_Copy" and "Notes_Copy (3)" both give "Notes". Each marker must be past position 0,
	''' and a non-numeric or zero number in the parentheses leaves the text unchanged.
	''' </summary>
	Function RemoveCopyFromLabel(ByVal Text As String) As String

		Dim CopyTxtIdx As Integer = Text.LastIndexOf("_Copy")
		Dim ParenIdx0 As Integer = Text.LastIndexOf("(")
		Dim ParenIdx1 As Integer = Text.LastIndexOf(")")
		If Text.EndsWith("_Copy") Then
			Text = Text.Substring(0, Text.Length - 5)
		ElseIf CopyTxtIdx > 0 AndAlso ParenIdx0 > 0 AndAlso ParenIdx1 > ParenIdx0 AndAlso Val(Text.Substring(ParenIdx0 + 1, (ParenIdx1 - ParenIdx0 - 1))) > 0 Then
			Text = Text.Substring(0, CopyTxtIdx)
		End If
		Return Text
	End Function

	''' <summary>
	''' Uses the same suffix rules as RemoveCopyFromLabel: "Notes_Copy" gives 2, "Notes_Copy (3)"
	''' gives 4, and any other text gives 0, meaning no copy suffix was found.
	''' </summary>
	Function NextCopyNumber(ByVal Text As String) As Integer
		Dim CopyTxtIdx As Integer = Text.LastIndexOf("_Copy")
		Dim ParenIdx0 As Integer = Text.LastIndexOf("(")
		Dim ParenIdx1 As Integer = Text.LastIndexOf(")")
		Dim CopyNum As Integer = 0
		If Text.EndsWith("_Copy") Then
			CopyNum = 2
		ElseIf CopyTxtIdx > 0 AndAlso ParenIdx0 > 0 AndAlso ParenIdx1 > ParenIdx0 AndAlso Val(Text.Substring(ParenIdx0 + 1, (ParenIdx1 - ParenIdx0 - 1))) > 0 Then
			CopyNum = CInt(Val(Text.Substring(ParenIdx0 + 1, (ParenIdx1 - ParenIdx0 - 1)))) + 1
		End If
		Return CopyNum
	End Function

	''' <summary>
	''' Value is reset before Maximum is set; later UpdateProgress values must stay within 0 to
	''' Maximum, or the ProgressBar throws. The update loops pass Row+1, which reaches exactly the
	''' row count.
	''' </summary>
	Sub StartProgress(ByVal Caption As String, ByVal Maximum As Integer)
		With frmMain
			.SetStatusText(Caption)
			.Progress.Value = 0
			.Progress.Visible = True
			.Progress.Maximum = Maximum
		End With
	End Sub
	Sub UpdateProgress(ByVal CurrentValue As Integer)
		frmMain.Progress.Value = CurrentValue
	End Sub
	''' <summary>
	''' Hides the bar and puts the status text back; the default restores the help prompt.
	''' </summary>
	Sub EndProgress(Optional ByVal Caption As String = "Press F1 for help.")
		frmMain.Progress.Visible = False
		frmMain.SetStatusText(Caption)
	End Sub

	''' <summary>
	''' Emulates Ctrl+Backspace: deletes the word before the caret, together with one space directly
	''' before the caret. Example: "foo bar " with the caret at 8 moves to 7, finds the previous
	''' space at 3, and deletes from 4 for length 4, leaving "foo ". With no earlier space, it
	''' deletes to the start. Any existing selection length is ignored.
	''' </summary>
	Sub HandleTextboxCtrlBackSpace(ByVal tb As TextBox)
		With tb
			Dim s As String = .Text
			Dim SpaceIdx As Integer
			Dim Num As Integer
			Dim ExtraCharacterCount As Integer = 0
			If .SelectionStart > 0 Then
				If (s.Substring(.SelectionStart - 1, 1) = " ") Then
					.SelectionStart = .SelectionStart - 1
					ExtraCharacterCount = 1
				End If
				If .SelectionStart > 0 Then
					SpaceIdx = s.LastIndexOf(" ", .SelectionStart - 1) + 1
				Else
					SpaceIdx = 0
				End If
				If SpaceIdx >= 0 Then
					Num = .SelectionStart - SpaceIdx
					.SelectionStart = SpaceIdx
					.SelectionLength = Num + ExtraCharacterCount
					.SelectedText = ""
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' Emulates Ctrl+Delete: deletes from the caret through the next space, searching from the
	''' character after the caret. In "foo bar baz", a caret at 4 deletes "bar ", and a caret at 3
	''' deletes " bar ", giving "foobaz". With no space ahead, it deletes to the end.
	''' </summary>
	Sub HandleTextboxCtrlDelete(ByVal tb As TextBox)
		With tb
			Dim s As String = .Text
			Dim SpaceIDx As Integer
			If .SelectionStart < s.Length Then
				SpaceIDx = s.IndexOf(" ", .SelectionStart + 1)
				If SpaceIDx >= 0 Then
					.SelectionLength = SpaceIDx - .SelectionStart + 1
					.SelectedText = ""
				ElseIf .SelectionStart < s.Length Then
					.SelectionLength = s.Length - .SelectionStart
					.SelectedText = ""
				End If
			End If
		End With
	End Sub
	''' <summary>
	''' Thin wrapper that always passes False as the third argument of frmMain.GetWebPage.
	''' </summary>
	Function GetWebPage(ByVal URL As String, Optional ByVal TimeOut As Integer = 10) As String
		Return frmMain.GetWebPage(URL, TimeOut, False)
	End Function

	''' <summary>
	''' Saves the current editor's contents, downloads the update list, parses its entries and shows
	''' frmUpdateIsAvailable when a newer build of the same edition and major.minor exists. An empty
	''' download ends the method silently, without recording a check time and without the up-to-date
	''' notice.
	''' </summary>
	Sub CheckForUpdate(ByVal ShowUpToDateNotice As Boolean)
		Dim Update As Boolean = False
		Dim URL As String = ""
		Dim ChangeLogURL As String = ""
		Dim WhatsNewURL As String = ""
		Dim Info As String = ""
		Dim SearchStr As String = ""
		Dim ProductInfo() As ProductInfo = Nothing
		Dim Idx As Integer = 0
		Dim SearchStart As Integer = 0
		Dim SearchEnd As Integer = 0

		' Check to see if the update file downloaded correctly. It should NOT be blank.
		' if it is, then do not regurgitate this error to the user as it just
		' annoys them.

		frmMain.SaveContents()
		' Lets pending UI messages run before the download, which blocks the UI thread.
		Application.DoEvents()
		Info = frmMain.GetWebPage("https://updates.example/downloads/updates/update_info.html", 10, False)

		If Info <> vbNullString Then
			' The check time is recorded as soon as any page text arrives, before parsing, so a
			' page without valid entries still counts as a check.
			Preferences.SetLastCheckForUpdateTime(Now())
			' Line breaks are removed so that the markers and the "|" fields are never split
			' across lines.
			Info = Replace(Info, vbLf, "")
			Info = Replace(Info, vbCr, "")

			'-----------------------------------------------------------------
			'new technique

			Dim Products() As String
			Dim StrAry() As String

			SearchStart = InStr(Info, "[start]")
			SearchEnd = InStr(Info, "[end]")
			If (SearchStart > 0) And SearchEnd > SearchStart Then
				' InStr and Mid are 1-based, and 7 is the length of "[start]". For Info
				' "[start]X[end]", SearchStart=1 and SearchEnd=9, so Mid(Info, 8, 1) yields "X".
				SearchStr = Mid$(Info, SearchStart + 7, SearchEnd - SearchStart - 7)
				'Find out how many entries there are
				Products = Split(SearchStr, "<br />")
				ReDim ProductInfo(0 To UBound(Products))
				For Idx = 0 To UBound(ProductInfo)
					' each ProductInfo has the following fields:
					' Name|Version|Edition|Major.Minor.Build|UpdateURL|ChangeLogURL|WhatsNewURL
					' We simply take the appropriate entry that is the method that we installed this program on to find update info.
					StrAry = Split(Products(Idx), "|")
					' Padding to seven fields means a short entry leaves the missing URL fields as
					' Nothing instead of throwing.
					ReDim Preserve StrAry(0 To 6)
					ProductInfo(Idx).Name = StrAry(0)
					ProductInfo(Idx).Version = StrAry(1)
					ProductInfo(Idx).Edition = StrAry(2)
					ProductInfo(Idx).Major = 0
					ProductInfo(Idx).Minor = 0
					ProductInfo(Idx).Build = 0
					' The dots are removed before the numeric test, so "2.10.5" is tested as
					' "2105" and then split into 2, 10 and 5.
					If IsNumeric(Replace(StrAry(3), ".", "")) Then
						Dim StrAryVersion() As String = Split(StrAry(3), ".")
						ReDim Preserve StrAryVersion(0 To 2)
						ProductInfo(Idx).Major = CInt(StrAryVersion(0))   ' major
						ProductInfo(Idx).Minor = CInt(StrAryVersion(1))   ' minor
						ProductInfo(Idx).Build = CInt(StrAryVersion(2))   ' build
					End If
					ProductInfo(Idx).UpdateURL = StrAry(4)
					ProductInfo(Idx).ChangeLogURL = StrAry(5)
					ProductInfo(Idx).WhatsNewURL = StrAry(6)
				Next
			End If

			'---------------------------------------------------------------
			'find a newer build of this edition and version
			'---------------------------------------------------------------
			Dim Major As Integer = 0
			Dim Minor As Integer = 0
			Dim Build As Integer = 0

			' ProductInfo stays Nothing when the [start] and [end] markers are missing, so no
			' update is found and only the optional up-to-date notice appears.
			If Not IsNothing(ProductInfo) Then
				' Only the first three parts of the running assembly's version are compared; a
				' revision part is ignored.
				StrAry = Split(Application.ProductVersion, ".")

				ReDim Preserve StrAry(0 To 2)
				Major = CInt(StrAry(0))
				Minor = CInt(StrAry(1))
				Build = CInt(StrAry(2))

				' An entry qualifies only if it has the fixed name and version strings, this
				' edition, and the same major and minor, and only a higher build counts. The first
				' such entry wins: running 1.2.5, an entry 1.2.7 triggers the update, while 1.3.0
				' is ignored.
				Select Case gcEdition
					Case ReleaseType.Pro
						For Idx = 0 To UBound(ProductInfo)
							If (ProductInfo(Idx).Name = "NoteFiler" And ProductInfo(Idx).Version = "1.0") And (ProductInfo(Idx).Edition = "Pro") Then
								If (Major = ProductInfo(Idx).Major And Minor = ProductInfo(Idx).Minor) Then
									If ProductInfo(Idx).Build > Build Then
										Update = True
										URL = ProductInfo(Idx).UpdateURL
										ChangeLogURL = ProductInfo(Idx).ChangeLogURL
										WhatsNewURL = ProductInfo(Idx).WhatsNewURL
										Exit For
									End If
								End If
							End If
						Next
					Case ReleaseType.Lite
						For Idx = 0 To UBound(ProductInfo)
							If (ProductInfo(Idx).Name = "NoteFiler" And ProductInfo(Idx).Version = "1.0") And (ProductInfo(Idx).Edition = "Lite") Then
								If (Major = ProductInfo(Idx).Major And Minor = ProductInfo(Idx).Minor) Then
									If ProductInfo(Idx).Build > Build Then
										Update = True
										URL = ProductInfo(Idx).UpdateURL
										ChangeLogURL = ProductInfo(Idx).ChangeLogURL
										WhatsNewURL = ProductInfo(Idx).WhatsNewURL
										Exit For
									End If
								End If
							End If
						Next
				End Select
			End If

			If (Update) Then
				frmUpdateIsAvailable.UpdateURL = URL
				frmUpdateIsAvailable.WhatsNewURL = WhatsNewURL
				' Shown modeless and owned by frmMain, so the check returns at once.
				frmUpdateIsAvailable.Show(frmMain)
			ElseIf (ShowUpToDateNotice) Then
				MsgBox("Your program is up-to-date.")
			End If
		End If
	End Sub

	''' <summary>
	''' Returns the names of the installed font families in the order the collection gives them;
	''' with no families, ReDim to -1 yields an empty array.
	''' </summary>
	Function EnumFonts() As String()
		Dim FC As System.Drawing.Text.InstalledFontCollection = New System.Drawing.Text.InstalledFontCollection
		Dim FontFamilies() As System.Drawing.FontFamily
		Dim Count As Integer
		Dim Idx As Integer
		Dim FS() As String

		FontFamilies = FC.Families
		Count = FontFamilies.Length
		ReDim Preserve FS(Count - 1)
		For Idx = 0 To Count - 1
			FS(Idx) = FontFamilies(Idx).Name
		Next


		Return FS
	End Function

	''' <summary>
	''' Each flag is tested by masking its bit out of the font's style, so combined styles set
	''' several outputs.
	''' </summary>
	Sub GetFontStyleAttributes(ByVal SelectionFont As Font, ByRef Bold As Boolean, ByRef Italic As Boolean, ByRef Underline As Boolean, ByRef StrikeOut As Boolean)
		Bold = False : Italic = False : Underline = False : StrikeOut = False
		With SelectionFont
			If (.Style And FontStyle.Bold) > 0 Then
				Bold = True
			End If

			If (.Style And FontStyle.Italic) > 0 Then
				Italic = True
			End If

			If (.Style And FontStyle.Underline) > 0 Then
				Underline = True
			End If

			If (.Style And FontStyle.Strikeout) > 0 Then
				StrikeOut = True
			End If
		End With
	End Sub
	''' <summary>
	''' Each FontStyle flag is a distinct bit and is added at most once, so the sum equals a bitwise
	''' Or; for example, Bold plus Italic is 1+2=3.
	''' </summary>
	Function CreateFontStyleFromAttributes(ByVal Bold As Boolean, ByVal Italic As Boolean, ByVal Underline As Boolean, ByVal StrikeOut As Boolean) As FontStyle

		Dim Style As FontStyle = FontStyle.Regular
		If Bold Then Style += FontStyle.Bold
		If Italic Then Style += FontStyle.Italic
		If Underline Then Style += FontStyle.Underline
		If StrikeOut Then Style += FontStyle.Strikeout
		Return Style
	End Function

	''' <summary>
	''' Reverses EncodeContents. Each replacement is guarded by an IndexOf test, and Nothing becomes
	''' an empty string.
	''' </summary>
	Function UnencodeContents(ByVal Text As String) As String
		If IsNothing(Text) Then Text = ""
		If (Text.IndexOf(EncodedTab) <> -1) Then Text = Text.Replace(EncodedTab, vbTab)
		If (Text.IndexOf(EncodedNewline) <> -1) Then Text = Text.Replace(EncodedNewline, vbCrLf)
		If (Text.IndexOf("<:c:r:>") <> -1) Then Text = Text.Replace("<:c:r:>", vbCr)
		If (Text.IndexOf("<:l:f:>") <> -1) Then Text = Text.Replace("<:l:f:>", vbLf)

		Return Text
	End Function

	Function EncodeContents(ByVal Text As String) As String
		If IsNothing(Text) Then Text = ""
		If (Text.IndexOf(vbTab) <> -1) Then Text = Text.Replace(vbTab, EncodedTab)
		' CRLF pairs must be encoded before lone CR and LF, otherwise a pair would become two
		' separate markers; for example, "a" CRLF "b" CR "c" encodes as a<:c:r:l:f:>b<:c:r:>c.
		If (Text.IndexOf(vbCrLf) <> -1) Then Text = Text.Replace(vbCrLf, EncodedNewline)
		If (Text.IndexOf(vbCr) <> -1) Then Text = Text.Replace(vbCr, "<:c:r:>")
		If (Text.IndexOf(vbLf) <> -1) Then Text = Text.Replace(vbLf, "<:l:f:>")

		Return Text
	End Function

	''' <summary>
	''' The comparison is case-insensitive through ToLower on both sides; an empty list gives an
	''' upper bound of -1, so the loop is skipped and False is returned.
	''' </summary>
	Function IsValidFont(ByVal FontList() As String, ByVal FontName As String) As Boolean
		'---------------------------------------------------------------
		' if font is in font list, return true. Otherwise false.
		FontName = FontName.ToLower
		For Idx As Integer = 0 To FontList.GetUpperBound(0)
			If (FontList(Idx).ToLower = FontName) Then
				Return True
			End If
		Next

		Return False    ' font is not in the list

	End Function

	''' <summary>
	''' Takes the common application data path and keeps only the part before "Roaming" or "Start
	''' Menu"; if neither appears, Split returns the whole path as r(0). An OfficeDocuments
	''' subfolder is created under that root if needed and its path returned.
	''' </summary>
	Public Function OfficeDataFolder() As String
		Dim RootFolder As String
		Dim r() As String
		RootFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
		If InStr(RootFolder, "Roaming") <> 0 AndAlso InStr(RootFolder, "Microsoft\Windows\Start Menu\Programs") = 0 Then
			r = Split(RootFolder, "Roaming")
		Else
			r = Split(RootFolder, "Start Menu")
		End If
		RootFolder = r(0)

		' The FileInfo for a file that is never created is used only to reach its Directory
		' object, so the folder can be checked for and created.
		Dim FI As New System.IO.FileInfo(RootFolder & "\OfficeDocuments\dummy.txt")
		If Not FI.Directory.Exists Then
			FI.Directory.Create()
		End If
		Return RootFolder & "\OfficeDocuments"
	End Function

	''' <summary>
	''' The per-user application data path returned by the VB runtime ends in a version folder;
	''' cutting at the last backslash gives its parent, so saved theme files are shared across
	''' versions. The folder is created if it is missing.
	''' </summary>
	Function UserDataFolder() As String
		Dim BaseFolder As String = Microsoft.VisualBasic.FileIO.SpecialDirectories.CurrentUserApplicationData

		Dim Jdx As Integer = BaseFolder.LastIndexOf("\")

		If (Jdx <> -1) Then BaseFolder = BaseFolder.Substring(0, Jdx)
		Dim FI As New System.IO.FileInfo(BaseFolder & "\dummy.txt")
		If Not FI.Directory.Exists Then
			FI.Directory.Create()
		End If
		Return BaseFolder
	End Function

	''' <summary>
	''' Only the first character is tested; control characters below code 32 and "|" count as
	''' illegal, and an empty string makes AscW throw.
	''' </summary>
	Function IsIllegalCharacter(ByVal tChar As String) As Boolean
		If AscW(tChar) < 32 Or tChar = "|" Then
			Return True
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Replaces DelCnt characters starting at the 1-based Offset with Exp2. Example:
	''' Stuff("abcdef", 3, 2, "XY") keeps Left 2 = "ab" and Right 6-(2+2) = "ef", giving "abXYef".
	''' </summary>
	Function Stuff(ByVal Exp1 As String, ByVal Offset As Integer, ByVal DelCnt As Integer, ByVal Exp2 As String) As String
		Dim Part1 As String
		Dim Part2 As String
		Dim Length As Integer
		Part1 = Left$(Exp1, Offset - 1)
		Length = Len(Exp1)
		Part2 = Right$(Exp1, Length - (DelCnt + (Offset - 1)))
		Stuff = Part1 & Exp2 & Part2
	End Function

	Function DaysSinceLastUpdateCheck() As Integer
		Dim CurrentTime As Date = Date.Now
		Dim LastUpdateTime As Date = Preferences.GetLastCheckForUpdateTime()
		Dim DifferenceInTime As Long = CurrentTime.Ticks - LastUpdateTime.Ticks
		' CLng rounds the fractional day count to the nearest whole number, with .5 going to even:
		' 1.6 days gives 2, and 0.4 gives 0.
		Dim DaysDifference As Long = CLng((DifferenceInTime / TimeSpan.TicksPerDay))
		Return CInt(DaysDifference)
	End Function
	'---------------------------------------------------------------
End Module
