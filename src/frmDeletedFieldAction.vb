''' <summary>
''' Asks what to do with the text of a field being removed from a template: discard it, or keep it
''' by appending it to one of the template's remaining fields. The caller fills the list with
''' LoadFields, then reads Action and KeepFieldName after the form hides. The option buttons set
''' Action, and the field list is enabled only for Keep. Clicking a field button records that
''' field's name.
''' </summary>
Public Class frmDeletedFieldAction
    ''' <summary>
    ''' Keep is the starting value until an option button changes it.
    ''' </summary>
    Private mAction As Templates.TemplateField.DeleteActions = Templates.TemplateField.DeleteActions.Keep  ' how to get rid of field
    Private mKeepFieldName As String = ""                   ' the field to receive the old text

    Public ReadOnly Property KeepFieldName() As String
        Get
            Return mKeepFieldName
        End Get
    End Property

    Public ReadOnly Property Action() As Templates.TemplateField.DeleteActions
        Get
            Return mAction
        End Get
    End Property

    Public Sub LoadFields(ByVal t As Templates.Template, ByVal FieldName As String)
        lstFields.Clear()
        ' Deleted fields are skipped, so the old text can only be sent to a field that stays in
        ' the template.
        For i As Integer = 0 To t.Fields.Count - 1
            If Not t.Fields(i).Deleted Then lstFields.Add(t.Fields(i).Name)
        Next

        ' Selects the first remaining field and shows the name of the field being removed.
        lstFields.SelectedIndex = 0
        lblDeletedField.Text = FieldName

    End Sub

    Private Sub lstFields_ButtonClicked(ByVal sender As System.Object, ByVal e As Filer_2012.TextButtonList.TextButtonListEventArgs) Handles lstFields.ButtonClicked
        mKeepFieldName = e.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Hide()
    End Sub

    Private Sub optDelete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDelete.CheckedChanged
        If optDelete.Checked Then
            mAction = Templates.TemplateField.DeleteActions.Discard
            ' Disabling the list stops a target field from being picked when the text is
            ' discarded.
            lstFields.Enabled = False
        End If
    End Sub

    Private Sub optAppend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAppend.CheckedChanged
        If optAppend.Checked Then
            mAction = Templates.TemplateField.DeleteActions.Keep
            lstFields.Enabled = True
        End If
    End Sub

    Private Sub HelpButton1_ShowHelp(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles HelpButton1.ShowHelp, MyBase.HelpRequested
        frmHelp.HelpText = "This dialog lets you choose what happens to text in a field that " _
        & "you delete. Your options are to permanently discard the " _
        & "text or to append the text to one of the remaining fields " _
        & "in the template. Unless you're certain that you don't want " _
        & "that text, you would normally choose to append it to one of " _
        & "the other fields."
        frmHelp.ShowDialog()
    End Sub

    Private Sub frmDeletedFieldAction_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BackColor = gThemeColors.DialogBackColor.Color
    End Sub

    ' capture Enter and Escape
    Private Sub frmPreferences_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter (13) and Escape (27) both go through the OK path, so either key closes the dialog
        ' with the current choice.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            btnOK_Click(sender, New System.EventArgs)
        End If
    End Sub

End Class
