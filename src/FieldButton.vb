''' <summary>
''' A TextButton that carries a template field and its index, and turns the base control's clicks
''' into events that report them. The base Click and DoubleClick become ButtonClick and
''' ButtonDblClick, each with a new FieldButtonEventArgs holding the current text, Index and Field,
''' and with the original sender passed through. Setting Text stores the value in mText, repaints,
''' and raises ButtonRenamed with Me as sender on every assignment, even when the text is unchanged.
''' Index comes from the base class, while Field is held here and set in the constructor.
''' </summary>
Public Class FieldButton
    Inherits TextButton

    Event ButtonClick(ByVal sender As Object, ByVal e As FieldButtonEventArgs)
    Event ButtonDblClick(ByVal sender As Object, ByVal e As FieldButtonEventArgs)
    Event ButtonRenamed(ByVal sender As Object, ByVal e As FieldButtonEventArgs)
    Public Field As Templates.TemplateField = Nothing

    Public Sub New(ByVal Name As String, ByVal Index As Integer, ByVal Field As Templates.TemplateField)
        'Create the custom control
        MyBase.New()

        InitializeComponent()

        'Set a custom property value
        mText = Name
        Me.Index = Index

        Me.Field = Field

    End Sub

    Public Class FieldButtonEventArgs
        Public Name As String

        Public Index As Integer
        Public Field As Templates.TemplateField
        Public Sub New(ByVal Name As String, ByVal Index As Integer, ByVal Field As Templates.TemplateField)

            'Set properties
            Me.Name = Name
            Me.Index = Index

            Me.Field = Field

        End Sub

    End Class

    Public Overloads Property Text() As String
        Get
            'Return the custom property value
            Return mText
        End Get
        Set(ByVal Value As String)
            'Set the custom property value
            mText = Value
            Me.Refresh()
            RaiseEvent ButtonRenamed(Me, New FieldButtonEventArgs(mText, Index, Field))
        End Set
    End Property

    Private Sub TextButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent ButtonClick(sender, New FieldButtonEventArgs(mText, Index, Field))
    End Sub

    Private Sub TextButton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        RaiseEvent ButtonDblClick(sender, New FieldButtonEventArgs(mText, Index, Field))
    End Sub


End Class
