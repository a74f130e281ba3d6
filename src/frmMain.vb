Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "constants"
    Private WithEvents moTextFormatting As New TextFormatting

#End Region

#Region "Menu Fields etc"
    ''' <summary>
    ''' WithEvents lets the menu Click handlers be bound with Handles clauses instead of AddHandler.
    ''' </summary>
    Public WithEvents CntxtMenu As New System.Windows.Forms.ContextMenu()
    Public WithEvents CopyMenuItem As New System.Windows.Forms.MenuItem("Copy")
    Public WithEvents CutMenuItem As New System.Windows.Forms.MenuItem("Cut")
    Public WithEvents PasteMenuItem As New System.Windows.Forms.MenuItem("Paste")
    Public WithEvents DeleteMenuItem As New System.Windows.Forms.MenuItem("Delete")
    Public WithEvents DuplicateMenuItem As New System.Windows.Forms.MenuItem("Duplicate")
    Public WithEvents SelectAllMenuItem As New System.Windows.Forms.MenuItem("Select All")
    Public WithEvents RenameMenuItem As New System.Windows.Forms.MenuItem("Rename...")
    Public WithEvents MoveToMenuItem As New System.Windows.Forms.MenuItem("Move To...")
    Public WithEvents MoveToAgainMenuItem As New System.Windows.Forms.MenuItem("Move To Again")
    Public WithEvents CopyToMenuItem As New System.Windows.Forms.MenuItem("Copy To...")
    Public WithEvents AttachTemplateMenuItem As New System.Windows.Forms.MenuItem("Attach Template...")
    Public WithEvents DetachTemplateMenuItem As New System.Windows.Forms.MenuItem("Detach Template...")
    Public WithEvents AttachTemplateToAllMenuItem As New System.Windows.Forms.MenuItem("Attach Template to All...")
    Public WithEvents DetachTemplateFromAllMenuItem As New System.Windows.Forms.MenuItem("Detach Template from All...")
    Public WithEvents AttachTemplateForAllChildrenMenuItem As New System.Windows.Forms.MenuItem("Attach Template for all children...")
    ''' <summary>
    ''' A caption of "-" makes a Windows Forms menu item draw as a separator line rather than a
    ''' command.
    ''' </summary>
    Public Spacer1 As New System.Windows.Forms.MenuItem("-")
    Public Spacer2 As New System.Windows.Forms.MenuItem("-")
    Public Spacer3 As New System.Windows.Forms.MenuItem("-")
#End Region

#Region "variables and constants"

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets this form handle the database's events through Handles clauses.
    ''' </summary>
    Public WithEvents fDB As New FilerDatabase
    Public PrintResolutionIndex As Integer = 0 '0-based index into the list of printing resolutions in resource file
    Public BackupCounter As Integer = 900
    Public PauseCounter As Integer = 0
    Public NavHistory As New History
    Private RptGen As New ReportGeneration

    ' store titles for the 4 screens. used by GetScreenTitle()
    Private mHelpContext As HelpContexts = HelpContexts.Open
    ''' <summary>
    ''' Upper bound 3 gives four slots, indices 0 to 3, the same range as the four HelpContexts
    ''' values.
    ''' </summary>
    Private mTitles(3) As String

    'store flag telling if HTML needs to be saved
    Public mContentsChanged As Boolean = False

    Dim mLoaded As Boolean = False
    Dim mActivated As Boolean = False
    Dim mShiftIsDown As Boolean = False

    Public GotoLinkID As Integer = -1

    'Now used to ensure that database is fully initialized before any menu events are processed
    Private gBrowserStatus As BrowserStates = BrowserStates.NotInUse
    Private gWaitTicks As Integer = 0
    Private BrowserWaitTimeInSeconds As Integer = 5
#End Region 'variables

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base class release the window handle even if disposing the components
        ' throws.
        Try
            ' File > Quit disposes the form without closing it: the file is closed and the
            ' preferences saved while the controls are still there.
            If disposing Then ShutDown()
            ' Managed components are disposed only on an explicit Dispose, never when called from
            ' the finalizer, where they may already be gone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
