''' <summary>
''' Has no fields or methods; its one constructor takes no arguments and does nothing.
''' </summary>
Public Class AddItemRecord


    Public Sub New()

    End Sub



End Class
