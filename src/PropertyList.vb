''' <summary>
''' Shows a vertically stacked list of FieldEditor controls inside pnlContainer and scrolls them by
''' moving that container up by the value of scrScroll. AddField appends each editor directly below
''' the previous one, grows the container to fit, and recomputes the scroll range. Resizing either
''' the control or the container re-widens every editor, refreshes the scroll range and lines the
''' value editors up on a shared left edge. Fields and FieldCount are shared by every member, and
''' only the first FieldCount slots are ever read. Callers read or write an editor's text by index
''' and call Changed to learn whether any editor reports an edit.
''' </summary>
Public Class PropertyList
    Public Fields() As FieldEditor

    Public FieldCount As Integer = 0
    Private mMaxLeft As Integer = 0

    Public Sub Clear()
        If FieldCount > 0 Then
            ' Each editor is disposed and released, but the array keeps its length until the next
            ' AddField resizes it to the new count.
            For Index As Integer = 0 To FieldCount - 1
                Fields(Index).Dispose()
                Fields(Index) = Nothing
            Next
        End If
        FieldCount = 0
    End Sub

    ''' <summary>
    ''' Reads and writes txtFieldValue whatever the field type. An index outside 0 to FieldCount-1
    ''' returns "" on read and is ignored on write.
    ''' </summary>
    Default Public Property Text(ByVal Index As Integer) As String
        Get
            If Index >= 0 And Index < FieldCount Then
                Return Fields(Index).txtFieldValue.Text
            End If
            Return ""
        End Get
        Set(ByVal Value As String)
            If Index >= 0 And Index < FieldCount Then Fields(Index).txtFieldValue.Text = Value
        End Set
    End Property
    Public Function AddField(ByVal Name As String, ByVal Type As FieldEditor.FieldTypes, ByVal Value As Object, ByVal FieldCategory As FieldEditor.FieldCategories) As FieldEditor
        'Add a field to the property list
        Dim tmpField As FieldEditor
        FieldCount += 1
        ' The array grows by exactly one slot per call, so the new editor always sits at index
        ' FieldCount-1.
        ReDim Preserve Fields(FieldCount - 1)
        Fields(FieldCount - 1) = New FieldEditor(Name, Type, FieldCategory)
        tmpField = Fields(FieldCount - 1)
        ' Wheel events over an editor go to the container's handler, so the list still scrolls
        ' while the pointer is over a field.
        AddHandler Fields(FieldCount - 1).MouseWheel, AddressOf pnlContainer_MouseWheel
        With tmpField
            .Parent = pnlContainer
            .Left = 0
            .Width = pnlContainer.Width - 4
            .Height = 34
            If FieldCount = 1 Then
                .Top = 0
                scrScroll.SmallChange = Fields(0).Height
                ' Every row is 34 pixels high, so one arrow click scrolls one row (34) and a page
                ' click scrolls three rows (102).
                scrScroll.LargeChange = Fields(0).Height * 3
            Else
                ' Each row starts where the previous one ends; for example, the third field gets
                ' Top 34 + 34 = 68.
                .Top = Fields(FieldCount - 2).Top + Fields(FieldCount - 2).Height
            End If
            ' The container ends 2 pixels below the last field, and UpdateScrollBar derives the
            ' scroll range from this height.
            pnlContainer.Height = .Top + .Height + 2
            .Value = Value
        End With
        tmpField = Nothing
        UpdateScrollBar()
        Return Fields(FieldCount - 1)
    End Function

    Private Sub FieldPropertyList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlContainer.Top = 0
        pnlContainer.Left = 0
        pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width
        scrScroll.Value = 0
        scrScroll.Minimum = 0
        scrScroll.Left = Me.ClientSize.Width - scrScroll.Width
    End Sub
    Public Overloads Sub Dispose()
        'Clean up
        For Index As Integer = 0 To FieldCount - 1
            Fields(Index) = Nothing
        Next
        MyBase.Dispose()
    End Sub
    Private Sub UpdateScrollBar()
        Dim Ratio As Integer = scrScroll.Value
        If Me.Height <= pnlContainer.Height Then
            ' When the content overflows, Maximum becomes the overflow plus LargeChange, so the
            ' highest usable value equals the overflow. For example, a 300-pixel container in a
            ' 200-pixel control with LargeChange 102 gives Maximum 202, and the wheel caps the
            ' value at 100.
            scrScroll.Maximum = pnlContainer.Height - Me.Height + scrScroll.LargeChange
            scrScroll.Maximum = pnlContainer.Height - Me.Height + scrScroll.LargeChange
        Else
            ' When everything fits, the scroll resets to the top and leaves no usable range.
            scrScroll.Value = 0
            scrScroll.Maximum = scrScroll.LargeChange
        End If
        ' Re-applies the current offset to the container.
        scrScroll_ValueChanged(scrScroll, New System.EventArgs)
    End Sub

    Private Sub FieldPropertyList_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        pnlContainer.Width = Me.ClientSize.Width - scrScroll.Width
        If FieldCount > 0 Then
            For Field As Integer = 0 To FieldCount - 1
                ' Editors take the full container width; AddField's initial width is 4 pixels
                ' narrower.
                Fields(Field).Width = pnlContainer.Width
            Next
        End If
        UpdateScrollBar()
        LeftJustifyControls()
    End Sub

    Private Sub scrScroll_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrScroll.ValueChanged
        ' A value of 40 puts the container's top at -40, hiding its first 40 pixels.
        pnlContainer.Top = 0 - scrScroll.Value
    End Sub

    Public Function Changed() As Boolean
        Dim Index As Integer
        If FieldCount > 0 Then
            For Index = 0 To FieldCount - 1
                ' Stops at the first changed editor; an empty list returns False.
                If Fields(Index).Changed Then Return True
            Next
        End If
        Return False
    End Function


    Private Sub pnlContainer_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlContainer.MouseWheel
        ' One notch is a Delta of 120, so with 3 lines per notch the list moves 3 × 4 = 12 pixels.
        ' Wheel-up gives a positive Delta, which lowers the value and scrolls toward the top.
        Dim numberOfTextLinesToMove As Integer = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)
        Dim numberOfPixelsToMove As Integer = numberOfTextLinesToMove * 4
        With scrScroll
            If numberOfPixelsToMove <> 0 Then
                Try
                    ' Clamps the new value to the range from Minimum to Maximum - LargeChange.
                    If .Value - numberOfPixelsToMove > .Maximum - .LargeChange Then
                        scrScroll.Value = .Maximum - .LargeChange
                    ElseIf .Value - numberOfPixelsToMove < .Minimum Then
                        scrScroll.Value = .Minimum
                    Else
                        scrScroll.Value = scrScroll.Value - numberOfPixelsToMove
                    End If

                Catch ex As Exception
                    ' If setting Value throws, the value falls back to 0 or Maximum when the move
                    ' would pass either end.
                    If scrScroll.Value - numberOfPixelsToMove < 0 Then
                        scrScroll.Value = 0
                    End If
                    If scrScroll.Value - numberOfPixelsToMove > scrScroll.Maximum Then
                        scrScroll.Value = scrScroll.Maximum
                    End If
                End Try
            End If
        End With
    End Sub

    Private Sub pnlContainer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.Resize
        ' Height changes from AddField arrive here, so the scroll range follows the growing
        ' container.
        FieldPropertyList_Resize(sender, New System.EventArgs)
    End Sub

    Public Sub LeftJustifyControls()
        Dim LeftOverall As Integer = 0
        Dim LeftSmall As Integer = 0
        Dim WidthSmall As Integer = 0
        Dim tmpField As FieldEditor
        ' First pass finds the largest DesiredLeft and takes the first field's width as the
        ' reference width.
        For Index As Integer = 0 To FieldCount - 1
            tmpField = Fields(Index)
            If tmpField.DesiredLeft > LeftOverall Then LeftOverall = tmpField.DesiredLeft
            If Index = 0 Then WidthSmall = Fields(Index).Width
        Next Index
        LeftSmall = LeftOverall
        ' For example, a width of 300 and a left of 120 give value controls 300 - 126 = 174 pixels
        ' wide.
        WidthSmall = WidthSmall - (LeftSmall + 6)
        For Index As Integer = 0 To FieldCount - 1
            tmpField = Fields(Index)
            ' Text, RTF and font-size editors are moved and resized, while Bool and Size editors
            ' are only moved.
            Select Case tmpField.FieldType
                Case FieldEditor.FieldTypes.Bool
                    Fields(Index).chkFieldValue.Left = LeftOverall
                Case FieldEditor.FieldTypes.FontSize
                    Fields(Index).cboListValue.Left = LeftOverall
                    Fields(Index).cboListValue.Width = WidthSmall
                Case FieldEditor.FieldTypes.PlainText
                    Fields(Index).txtFieldValue.Left = LeftOverall
                    Fields(Index).txtFieldValue.Width = WidthSmall
                Case FieldEditor.FieldTypes.RTF
                    Fields(Index).rtFieldValue.Left = LeftOverall
                    Fields(Index).rtFieldValue.Width = WidthSmall
                Case FieldEditor.FieldTypes.Size
                    Fields(Index).spnSpaceValue.Left = LeftOverall
            End Select
        Next
    End Sub


End Class
