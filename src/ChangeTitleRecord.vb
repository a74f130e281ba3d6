''' <summary>
''' Its only member is an empty parameterless constructor, so each instance carries no state.
''' </summary>
Public Class ChangeTitleRecord


    Public Sub New()

    End Sub



End Class
