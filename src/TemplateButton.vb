''' <summary>
''' A TextButton that carries a template name, an Index and a Templates location. It reports clicks,
''' double-clicks and renames through events whose arguments hold those three values. The
''' constructor writes Name straight to mText, so no rename event fires during construction; later
''' assignments to Text repaint the button and raise ButtonRenamed.
''' </summary>
<CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1035")> _
Public Class TemplateButton
    Inherits TextButton

    Public Shadows Event ButtonClick(ByVal sender As Object, ByVal e As TemplateButtonEventArgs)
    Public Shadows Event ButtonDblClick(ByVal sender As Object, ByVal e As TemplateButtonEventArgs)
    Public Event ButtonRenamed(ByVal sender As Object, ByVal e As TemplateButtonEventArgs)
    ''' <summary>
    ''' Captures the button's name, index and location at the moment an event is raised.
    ''' </summary>
    Public Class TemplateButtonEventArgs
        Public Name As String
        Public Index As Integer
        Public Location As Templates.TemplateLocations
        Public Sub New(ByVal Name As String, ByVal Index As Integer, ByVal Location As Templates.TemplateLocations)
            MyBase.New()
            Me.Name = Name
            Me.Index = Index
            Me.Location = Location
        End Sub
    End Class
    Public Location As Templates.TemplateLocations

    Public Sub New(ByVal Name As String, ByVal Index As Integer, ByVal Location As Templates.TemplateLocations)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        mText = Name
        Me.Index = Index
        Me.Location = Location
    End Sub

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Name As String)
            mText = Name
            Refresh()
            RaiseEvent ButtonRenamed(Me, New TemplateButtonEventArgs(mText, Index, Location))
        End Set
    End Property

    Private Sub TextButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Turns the base Click into ButtonClick with the template details attached; DoubleClick is
        ' translated the same way.
        RaiseEvent ButtonClick(sender, New TemplateButtonEventArgs(mText, Index, Location))
    End Sub

    Private Sub TextButton_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent ButtonDblClick(sender, New TemplateButtonEventArgs(mText, Index, Location))
    End Sub

End Class
