''' <summary>
''' Dialog for editing a rich-text paragraph's left, right and hanging indents and its horizontal
''' alignment. InitAttrs fills the controls from integer values divided by 96, with change events
''' muted. Later user edits set a flag in one shared ChangedParagraphProperties and raise
''' ParagraphPropertyChanged carrying all current values plus those flags. The integer properties
''' multiply the displayed values back by 96. OK and Enter only hide the form, so it and its state
''' can be reused.
''' </summary>
Public Class frmParagraphAttrs
    Public Event ParagraphPropertyChanged(ByVal sender As Object, ByVal e As ParagraphPropertiesEventArgs)
    ''' <summary>
    ''' True while InitAttrs sets controls, so that programmatic changes raise no
    ''' ParagraphPropertyChanged.
    ''' </summary>
    Private mIgnoreEvents As Boolean = False
    ''' <summary>
    ''' One instance is passed by reference in every event. Nothing here resets its flags, so once a
    ''' property changes it stays flagged for later events.
    ''' </summary>
    Private mChangedProperties As New ChangedParagraphProperties
    Private moEditor As System.Windows.Forms.RichTextBox = Nothing
    ''' <summary>
    ''' Indent values here are the displayed numbers (already divided by 96), not the integer units
    ''' given to InitAttrs.
    ''' </summary>
    Public Class ParagraphPropertiesEventArgs
        Public Editor As System.Windows.Forms.RichTextBox
        Public ChangedProperties As ChangedParagraphProperties
        Public LeftIndent As Decimal
        Public RightIndent As Decimal
        Public HangingIndent As Decimal
        Public HorizAlignment As System.Windows.Forms.HorizontalAlignment
        Public Sub New(ByVal Editor As System.Windows.Forms.RichTextBox, ByVal LeftIndent As Decimal, ByVal RightIndent As Decimal, ByVal HangingIndent As Decimal, ByVal HorzAlignment As System.Windows.Forms.HorizontalAlignment, ByVal ChangeProperties As ChangedParagraphProperties)
            Me.Editor = Editor
            Me.LeftIndent = LeftIndent
            Me.RightIndent = RightIndent
            Me.HangingIndent = HangingIndent
            Me.HorizAlignment = HorzAlignment
            ChangedProperties = ChangeProperties
        End Sub
    End Class
    ''' <summary>
    ''' Flags show which paragraph properties the user has edited since the dialog was created.
    ''' </summary>
    Public Class ChangedParagraphProperties
        Public LeftIndent As Boolean
        Public RightIndent As Boolean
        Public HangingIndent As Boolean
        Public HorizAlignment As Boolean
        Public Sub New()
            LeftIndent = False
            RightIndent = False
            HangingIndent = False
            HorizAlignment = False
        End Sub
        Public Sub New(ByVal LeftIndent As Boolean, ByVal RightIndent As Boolean, ByVal HangingIndent As Boolean, ByVal HorizAlignment As Boolean)
            Me.LeftIndent = LeftIndent
            Me.RightIndent = RightIndent
            Me.HangingIndent = HangingIndent
            Me.HorizAlignment = HorizAlignment
        End Sub
    End Class

    ''' <summary>
    ''' Assigning NumericUpDown.Value throws if the divided value is outside the control's
    ''' Minimum/Maximum, which would leave mIgnoreEvents stuck at True. For example, LeftIndent 192
    ''' displays as 2.
    ''' </summary>
    Public Sub InitAttrs(ByVal Editor As System.Windows.Forms.RichTextBox,
                         ByVal LeftIndent As Integer,
                         ByVal RightIndent As Integer,
                         ByVal HangingIndent As Integer,
                         ByVal HorzAlignment As System.Windows.Forms.HorizontalAlignment)
        mIgnoreEvents = True
        moEditor = Editor
        nudLeftIndent.Value = LeftIndent / 96
        nudRightIndent.Value = RightIndent / 96
        nudHangingIndent.Value = HangingIndent / 96
        ' All three are cleared first so only the matching option ends up checked.
        optCenter.Checked = False
        optLeft.Checked = False
        optRight.Checked = False

        Select Case HorzAlignment
            Case Windows.Forms.HorizontalAlignment.Center
                optCenter.Checked = True
            Case Windows.Forms.HorizontalAlignment.Left
                optLeft.Checked = True
            Case Windows.Forms.HorizontalAlignment.Right
                optRight.Checked = True
        End Select
        ' Turned back on only after every control is set, so user edits from here on raise events.
        mIgnoreEvents = False
    End Sub
    ''' <summary>
    ''' Left is checked first, then Right, then Center; with none checked the result falls back to
    ''' Left.
    ''' </summary>
    Public Function GetHorzAlignement() As System.Windows.Forms.HorizontalAlignment
        If optLeft.Checked = True Then
            Return Windows.Forms.HorizontalAlignment.Left
        ElseIf optRight.Checked = True Then
            Return Windows.Forms.HorizontalAlignment.Right
        ElseIf optCenter.Checked = True Then
            Return Windows.Forms.HorizontalAlignment.Center
        End If
        Return Windows.Forms.HorizontalAlignment.Left
    End Function
    Public Sub HangingIndentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudHangingIndent.ValueChanged
        If mIgnoreEvents Then Return
        mChangedProperties.HangingIndent = True
        RaiseEvent ParagraphPropertyChanged(Me, New ParagraphPropertiesEventArgs(moEditor, nudLeftIndent.Value, nudRightIndent.Value, nudHangingIndent.Value, GetHorzAlignement(), mChangedProperties))
    End Sub
    Public Sub RightIndentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudRightIndent.ValueChanged
        If mIgnoreEvents Then Return
        mChangedProperties.RightIndent = True
        RaiseEvent ParagraphPropertyChanged(Me, New ParagraphPropertiesEventArgs(moEditor, nudLeftIndent.Value, nudRightIndent.Value, nudHangingIndent.Value, GetHorzAlignement(), mChangedProperties))
    End Sub
    Public Sub LeftIndentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles nudLeftIndent.ValueChanged
        If mIgnoreEvents Then Return
        mChangedProperties.LeftIndent = True
        RaiseEvent ParagraphPropertyChanged(Me, New ParagraphPropertiesEventArgs(moEditor, nudLeftIndent.Value, nudRightIndent.Value, nudHangingIndent.Value, GetHorzAlignement(), mChangedProperties))
    End Sub
    ''' <summary>
    ''' Shared by all three options. CheckedChanged also fires when an option is unchecked, so one
    ''' user switch can raise more than one event.
    ''' </summary>
    Public Sub AlignmentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optCenter.CheckedChanged, optRight.CheckedChanged, optLeft.CheckedChanged
        If mIgnoreEvents Then Return
        mChangedProperties.HorizAlignment = True
        RaiseEvent ParagraphPropertyChanged(Me, New ParagraphPropertiesEventArgs(moEditor, nudLeftIndent.Value, nudRightIndent.Value, nudHangingIndent.Value, GetHorzAlignement(), mChangedProperties))
    End Sub
    ''' <summary>
    ''' Multiplies by 96 and converts the Decimal to Integer with VB's rounding, for example 2.5
    ''' gives 240 and 0.01 gives 0.96, which rounds to 1.
    ''' </summary>
    ReadOnly Property LeftIndent() As Integer
        Get
            Return nudLeftIndent.Value * 96
        End Get
    End Property
    ReadOnly Property RightIndent() As Integer
        Get
            Return nudRightIndent.Value * 96
        End Get
    End Property
    ReadOnly Property HangingIndent() As Integer
        Get
            Return nudHangingIndent.Value * 96
        End Get
    End Property

    ''' <summary>
    ''' Hides rather than closes, so the editor reference and change flags survive for the next
    ''' InitAttrs.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Hide()
    End Sub

    Private Sub frmParagraphAttrs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = GlobalVars.gThemeColors.DialogBackColor.Color
    End Sub
    Private Sub MainForm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Enter acts as OK. Marking it handled stops the key from being processed further.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            Call btnOK_Click(sender, New System.EventArgs)
        End If
    End Sub


End Class
