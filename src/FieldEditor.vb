''' <summary>
''' A user control that edits one named field through one of five input controls chosen by
''' FieldType: a text box, a rich text box, a check box, a drop-down of font-size steps or a numeric
''' spinner. Setting FieldType hides all five, then shows and resets only the matching one; Value
''' then reads or writes that one control, converting to and from Object. Every control's change
''' event sets a shared dirty flag that Value's setter clears, so Changed reports edits made since
''' the last programmatic load. Painting fills the background by FieldCategory and draws the name
''' with a colon, and Resize measures that label to set DesiredLeft and centre the controls
''' vertically.
''' </summary>
Public Class FieldEditor
    Public Enum FieldTypes
        PlainText
        RTF
        FontSize
        Bool
        Size
    End Enum
    Public Enum FieldCategories
        Title
        BodyText
        General
    End Enum
    Public Event xChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    Private mFieldType As FieldTypes = FieldTypes.RTF
    Public IgnorePaint As Boolean = False
    Public FieldName As String = ""
    Private mChanged As Boolean = False
    Public FieldCategory As FieldCategories = FieldCategories.General

    ''' <summary>
    ''' Set only by the Resize handler, so it stays 0 until Load or the first resize runs.
    ''' </summary>
    Private mDesiredLeft As Integer = 0

    Public Sub New(ByVal Name As String, ByVal Type As FieldTypes, ByVal Category As FieldCategories)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FieldName = Name
        ' Assigning the property rather than the field runs the setter that shows the right
        ' control. Its reset of that control raises a change event and sets the dirty flag, which
        ' is why the flag is cleared again below.
        FieldType = Type
        FieldCategory = Category
        mChanged = False
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FieldName = "<no name>"
        FieldType = FieldTypes.RTF
    End Sub

    ''' <summary>
    ''' The label is drawn at x = 6, so it ends at its measured width + 6, and this adds a further
    ''' 6-pixel gap. For example, a label 50 pixels wide gives 56, then 62.
    ''' </summary>
    Public ReadOnly Property DesiredLeft() As Integer
        Get
            Return mDesiredLeft
        End Get
    End Property


    Public Property Value() As Object
        Get
            ' FontSize yields an index 0–9, where 0 is "Don't Change" and n is "+n point". Size
            ' yields a Decimal, and an unmatched type yields Nothing.
            Select Case mFieldType
                Case FieldTypes.Bool
                    Return chkFieldValue.Checked
                Case FieldTypes.FontSize
                    Return cboListValue.SelectedIndex
                Case FieldTypes.PlainText
                    Return txtFieldValue.Text
                Case FieldTypes.RTF
                    Return rtFieldValue.Rtf
                Case FieldTypes.Size
                    Return spnSpaceValue.Value
            End Select
            Return Nothing
        End Get
        Set(ByVal value As Object)
            ' The conversions throw on values that cannot be converted. An index outside -1..9 or
            ' a number outside the spinner's range raises ArgumentOutOfRangeException.
            Select Case mFieldType
                Case FieldTypes.Bool
                    chkFieldValue.Checked = CBool(value)
                Case FieldTypes.FontSize
                    cboListValue.SelectedIndex = CInt(value)
                Case FieldTypes.PlainText
                    txtFieldValue.Text = CStr(value)
                Case FieldTypes.RTF
                    rtFieldValue.Rtf = FixEnDashAndOther_RE_Problems(CStr(value))
                Case FieldTypes.Size
                    spnSpaceValue.Value = CDec(value)
            End Select
            ' Runs after the control's change event has already set the flag, so a programmatic
            ' load is not counted as an edit.
            mChanged = False
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaintBackground(e)
        Select Case FieldCategory
            Case FieldCategories.BodyText
                e.Graphics.FillRectangle(Brushes.Lavender, Me.ClientRectangle)
            Case FieldCategories.General
                ' The stock Lavender and Beige brushes are shared and must not be disposed, but
                ' this custom colour needs its own brush, released by Using.
                Using b As New SolidBrush(Color.FromArgb(255, 228, 181))
                    e.Graphics.FillRectangle(b, Me.ClientRectangle)
                End Using
            Case FieldCategories.Title
                e.Graphics.FillRectangle(Brushes.Beige, Me.ClientRectangle)
        End Select
        ' A one-pixel black line along the bottom row separates stacked editors.
        e.Graphics.DrawLine(Pens.Black, 0, Me.ClientRectangle.Height - 1, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1)


    End Sub
    Private Sub FieldEditor_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        With e.Graphics
            Dim FontHeight As Integer = .MeasureString(FieldName, Me.Font).ToSize.Height
            ' Dividing with / gives a Double that is rounded to even on conversion. A height of 25
            ' with a 14-pixel font gives 5.5, which becomes 6.
            Dim Top As Integer = (Me.Height - FontHeight) / 2
            .DrawString(FieldName & ":", Me.Font, Brushes.Black, New PointF(6, Top))
        End With
    End Sub

    Private Sub FieldEditor_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Dim Right As Integer
        Dim Left As Integer
        Using g As Graphics = Me.CreateGraphics
            ' The colon is included here so that the measured width matches the text drawn in
            ' Paint.
            Left = MeasureStringWidth(g, FieldName & ":", Me.Font) + 6
        End Using
        Right = Me.Width - Left
        mDesiredLeft = Left + 6

        ' Each control is centred on its current height. A 30-pixel control with a 20-pixel child
        ' gets Top = 5.
        rtFieldValue.Top = (Me.Height - rtFieldValue.Height) / 2
        txtFieldValue.Top = (Me.Height - txtFieldValue.Height) / 2
        cboListValue.Top = (Me.Height - cboListValue.Height) / 2
        spnSpaceValue.Top = (Me.Height - spnSpaceValue.Height) / 2
        chkFieldValue.Top = (Me.Height - chkFieldValue.Height) / 2
        ' The text box height is the reference height for the other three controls.
        rtFieldValue.Height = txtFieldValue.Height
        cboListValue.Height = txtFieldValue.Height
        spnSpaceValue.Height = txtFieldValue.Height
    End Sub

    Private Sub FieldEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Runs the layout once before any resize occurs, so DesiredLeft and the control positions
        ' are set when the control is first shown.
        FieldEditor_Resize(sender, e)
    End Sub

    Public Property FieldType() As FieldTypes
        Get
            Return mFieldType
        End Get
        Set(ByVal value As FieldTypes)
            ' Changing the type discards the previous value, because the newly shown control is
            ' reset to empty, unchecked, index 0 or 0.
            mFieldType = value
            txtFieldValue.Visible = False
            rtFieldValue.Visible = False
            cboListValue.Visible = False
            chkFieldValue.Visible = False
            spnSpaceValue.Visible = False


            Select Case mFieldType
                Case FieldTypes.PlainText
                    txtFieldValue.Visible = True
                    txtFieldValue.Text = ""
                Case FieldTypes.Bool
                    chkFieldValue.Visible = True
                    chkFieldValue.Checked = False
                Case FieldTypes.RTF
                    rtFieldValue.Visible = True
                    rtFieldValue.Text = ""
                Case FieldTypes.FontSize
                    With cboListValue
                        .Visible = True
                        ' The list is rebuilt on every assignment, so repeated assignments never
                        ' duplicate items, and any selection made before the reset is lost.
                        .Items.Clear()
                        .Items.Add("Don't Change")
                        .Items.Add("+1 point")
                        .Items.Add("+2 point")
                        .Items.Add("+3 point")
                        .Items.Add("+4 point")
                        .Items.Add("+5 point")
                        .Items.Add("+6 point")
                        .Items.Add("+7 point")
                        .Items.Add("+8 point")
                        .Items.Add("+9 point")
                        .SelectedIndex = 0
                        .Visible = True
                    End With
                Case FieldTypes.Size
                    spnSpaceValue.Value = 0
                    spnSpaceValue.Visible = True
            End Select
        End Set
    End Property

    Private Sub chkFieldValue_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFieldValue.CheckStateChanged
        mChanged = True
    End Sub
    ''' <summary>
    ''' Also becomes True from the reset a FieldType assignment makes, because that setter, unlike
    ''' Value's, does not clear the flag.
    ''' </summary>
    Public ReadOnly Property Changed() As Boolean
        Get
            Changed = mChanged
        End Get
    End Property
    Private Sub rtFieldValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtFieldValue.TextChanged
        mChanged = True
    End Sub
    Private Sub txtFieldValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFieldValue.TextChanged
        mChanged = True
    End Sub
    Private Sub cboListValue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboListValue.SelectedIndexChanged
        mChanged = True
    End Sub
    Private Sub spnSpaceValue_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnSpaceValue.ValueChanged
        mChanged = True
    End Sub
End Class
