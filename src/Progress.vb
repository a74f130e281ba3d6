''' <summary>
''' Holds the names of the current cabinet, drawer, folder and item while the report buffer is
''' built, and writes the path to the main form's status text, joined by "&gt;".
''' </summary>
Public Class Progress

    Public CurCabinet As String
    Public CurDrawer As String
    Public CurFolder As String
    Public CurItem As String

    Public Sub New()

        CurCabinet = ""
        CurDrawer = ""
        CurFolder = ""
        CurItem = ""

    End Sub

    Public Sub UpdateProgress()

        ' Tests the deepest name first, so the first non-empty one is shown with every name above
        ' it; all four empty shows an error marker.
        If CurItem <> "" Then
            frmMain.SetStatusText("Generating: " & CurCabinet & ">" & CurDrawer & ">" & CurFolder & ">" & CurItem)
        ElseIf CurFolder <> "" Then
            frmMain.SetStatusText("Generating: " & CurCabinet & ">" & CurDrawer & ">" & CurFolder)
        ElseIf CurDrawer <> "" Then
            frmMain.SetStatusText("Generating: " & CurCabinet & ">" & CurDrawer)
        ElseIf CurCabinet <> "" Then
            frmMain.SetStatusText("Generating: " & CurCabinet)
        Else
            frmMain.SetStatusText("Generating: ***ERROR***")
        End If

    End Sub

End Class
