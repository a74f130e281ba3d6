''' <summary>
''' Button list whose buttons carry template fields; the template editor's list of fields.
''' </summary>
Public Class FieldButtonList
    Inherits TextButtonList

    Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As FieldButton
        Get
            ' The cast fails when the item at Index is not a FieldButton; the Add below stores
            ' only FieldButtons.
            Item = CType(mButtons.Items(Index), FieldButton)
        End Get
    End Property

    Public Overloads Function Add(ByVal Name As String, ByVal Field As Templates.TemplateField) As FieldButton
        ' Count is read before the button is stored, so it passes the number of buttons already
        ' listed: with three listed, 3.
        Dim btn As FieldButton = New FieldButton(Name, Count, Field)
        ' The new button copies the list's current style and colours.
        btn.ButtonStyle = mButtonStyle
        btn.ButtonBorderStyle = mButtonBorderStyle
        btn.FaceColor = mButtonFaceColor
        btn.FaceColor2 = mButtonFaceColor2
        btn.SelectedFaceColor = mButtonSelectedFaceColor
        btn.SelectedFaceColor2 = mButtonSelectedFaceColor2
        mButtons.Add(btn, Name)
        Add = btn
    End Function

End Class
