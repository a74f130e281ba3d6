''' <summary>
''' A TextButtonList that creates TemplateButton items styled like the list and removes them by name
''' or by position while keeping a selection afterwards. Removing a button disposes it, then selects
''' the button that now sits at its position, or the new last button, or nothing when the list is
''' empty, and returns the selected button.
''' </summary>
Public Class TemplateButtonList
    Inherits TextButtonList

    Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As TemplateButton
        Get
            Item = CType(mButtons.Items(Index), TemplateButton)
        End Get
    End Property
    Public Function Add(ByVal Name As String, ByVal Location As Templates.TemplateLocations) As TemplateButton
        ' The new button's Index is the list's Count before it is added, which is its position at
        ' that moment; the list's style and face colors are then copied onto it.
        Dim btn As TemplateButton = New TemplateButton(Name, Count, Location)
        If Not IsNothing(btn) Then
            btn.ButtonStyle = mButtonStyle
            btn.ButtonBorderStyle = mButtonBorderStyle
            btn.FaceColor = mButtonFaceColor
            btn.FaceColor2 = mButtonFaceColor2
            btn.SelectedFaceColor = mButtonSelectedFaceColor
            btn.SelectedFaceColor2 = mButtonSelectedFaceColor2

            mButtons.Add(btn, Name)
        End If
        Add = btn
    End Function

    Public Overloads Function Remove(ByVal Name As String) As TextButton
        Dim Index As Integer = mButtons("" + Name)
        Remove = Nothing
        ' Nothing is removed when the name lookup yields -1, and Nothing is returned.
        If Index <> -1 Then
            Remove = CType(mButtons.Items(Index), TextButton)
            mButtons.Remove(Index)
            ' The removed button is disposed, so the return value is cleared and then set to the
            ' newly selected button.
            Remove.Dispose()
            Remove = Nothing
            If Count = 0 Then
                SelectedIndex = -1
            ElseIf Index < Count - 1 Then
                SelectedIndex = Index
                Remove = CType(mButtons.Items(Index), TextButton)
            Else
                SelectedIndex = Count - 1
                Remove = CType(mButtons.Items(Count - 1), TextButton)
            End If
        End If
    End Function

    Public Overloads Function Remove(ByVal Index As Integer) As TextButton
        Remove = Nothing
        If Index <> -1 Then
            Remove = CType(mButtons.Items(Index), TextButton)
            mButtons.Remove(Index)
            Remove.Dispose()
            Remove = Nothing
            ' After removal, the button that followed the removed one slides into its position.
            ' With four buttons, removing index 1 leaves three and selects index 1, while removing
            ' index 3 selects the new last button at index 2.
            If Count = 0 Then
                SelectedIndex = -1
            ElseIf Index < Count - 1 Then
                SelectedIndex = Index
                Remove = CType(mButtons.Items(Index), TextButton)
            Else
                SelectedIndex = Count - 1
                Remove = CType(mButtons.Items(Count - 1), TextButton)
            End If
        End If
    End Function

    Public Sub Clear()
        ' Removes from the end so the remaining indexes do not shift during the loop; each removal
        ' also updates SelectedIndex.
        For mLoop As Integer = Count - 1 To 0 Step -1
            Me.Remove(mLoop)
        Next mLoop
    End Sub

End Class
