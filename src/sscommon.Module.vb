''' <summary>
''' Shared helpers for the SS controls. They provide the MouseState enum, choose themed border,
''' face, text and back colours from gThemeColors by enabled, focus and mouse state, derive back
''' colours from the parent's type, and compute check box and radio button text layout.
''' GetCtrlColors and GetTextBoxColors return their results through ByRef parameters.
''' </summary>
Friend Module SSCommon

    Public Enum MouseState
        Up = 0
        Over = 1
        Down = 2
    End Enum

    Public Sub GetCtrlColors( _
        ByVal Ctrl As System.Windows.Forms.Control, _
        ByVal Enabled As Boolean, _
        ByVal HasFocus As Boolean, _
        ByVal MouseState As MouseState, _
        ByRef BackColor As Color, _
        ByRef BorderColor As Color, _
        ByRef TextColor As Color, _
        ByRef FaceColor As Color)

        Dim hThemeColors As GlobalVars.ThemeColors = gThemeColors

        ' The back colour depends only on the parent, whatever the enabled or mouse state.
        BackColor = GetCtrlBackColor(Ctrl)

        ' When disabled, focus and mouse state are ignored and all three colours come from the
        ' disabled theme entries.
        If Enabled Then

            If HasFocus Then
                BorderColor = hThemeColors.BorderWithFocus.Color
            Else
                BorderColor = hThemeColors.BorderNormal.Color
            End If

            ' Default to normal text color.
            TextColor = hThemeColors.TextNormal.Color

            ' Get the face colors.
            If TypeOf Ctrl Is SSButton Then

                ' Buttons use the Face* colours, while every other control uses the Control*
                ' colours, falling back to the text back colour when the mouse is up.
                Select Case MouseState

                    Case SSCommon.MouseState.Down
                        FaceColor = hThemeColors.FaceDown.Color
                    Case SSCommon.MouseState.Over
                        FaceColor = hThemeColors.FaceHover.Color
                    Case SSCommon.MouseState.Up
                        FaceColor = hThemeColors.FaceNormal.Color

                End Select

            Else

                Select Case MouseState

                    Case SSCommon.MouseState.Down
                        FaceColor = hThemeColors.ControlDown.Color
                    Case SSCommon.MouseState.Over
                        FaceColor = hThemeColors.ControlHover.Color
                    Case SSCommon.MouseState.Up
                        FaceColor = hThemeColors.TextBackColor.Color

                End Select

            End If

        Else
            BorderColor = hThemeColors.BorderDisabled.Color
            TextColor = hThemeColors.TextDisabled.Color
            FaceColor = hThemeColors.FaceDisabled.Color

        End If

        hThemeColors = Nothing

    End Sub

    Public Function GetCtrlBackColor( _
            ByVal Ctrl As System.Windows.Forms.Control) As System.Drawing.Color

        ' Without a parent the control keeps its own back colour. Any parent other than a group
        ' box gets the dialog colour, not the parent's actual colour.
        If (Not IsNothing(Ctrl.Parent)) Then

            If TypeOf Ctrl.Parent Is SSGroupBox Then
                GetCtrlBackColor = gThemeColors.GroupBackColor.Color
            Else
                GetCtrlBackColor = gThemeColors.DialogBackColor.Color
            End If

        Else

            GetCtrlBackColor = Ctrl.BackColor

        End If

    End Function

    ''' <summary>
    ''' For a check box or radio button: the text's rectangle to the right of the 16-pixel box,
    ''' centred on the height. With AutoSize the control is first sized to fit box and text.
    ''' </summary>
    Public Function SizeToText(ByVal Ctrl As System.Windows.Forms.Control) As Rectangle
        Dim g As Graphics = Ctrl.CreateGraphics()
        Dim Caption As String = Ctrl.Text.Replace("&", "")
        ' Two pixels are added to the measured width as slack. For a caption measured 50 by 13,
        ' this gives TextWidth 52.
        Dim TextWidth As Integer = MeasureStringWidth(g, Caption, Ctrl.Font) + 2
        Dim TextHeight As Integer = MeasureStringHeight(g, Caption, Ctrl.Font)
        ' The height is never less than the 16-pixel box. With the 50 by 13 caption, AutoSize
        ' makes the control 72 by 16.
        If Ctrl.AutoSize Then Ctrl.Size = New Size(20 + TextWidth, Math.Max(16, TextHeight))
        ' Integer division centres the text. With Height 16 and TextHeight 13, the rectangle is
        ' (20, 1, 52, 13), beginning 4 pixels right of the box.
        Return New Rectangle(20, (Ctrl.Height - TextHeight) \ 2, TextWidth, TextHeight)
    End Function

    Public Sub SetCtrlBackColor( _
            ByVal Ctrl As System.Windows.Forms.Control)

        ' Unlike GetCtrlBackColor, this copies the parent's real back colour for non-group parents
        ' and leaves the control unchanged when it has no parent.
        If (Not IsNothing(Ctrl.Parent)) Then

            If TypeOf Ctrl.Parent Is SSGroupBox Then
                Ctrl.BackColor = gThemeColors.GroupBackColor.Color
            Else
                Ctrl.BackColor = Ctrl.Parent.BackColor
            End If

        End If

    End Sub

    Public Sub GetTextBoxColors( _
        ByVal Enabled As Boolean, _
        ByVal HasFocus As Boolean, _
        ByRef BorderColor As System.Drawing.Color, _
        ByRef FaceColor As System.Drawing.Color, _
        ByRef BackColor As System.Drawing.Color, _
        ByRef TextColor As System.Drawing.Color)

        Dim hThemeColors As GlobalVars.ThemeColors = gThemeColors

        If Enabled Then

            FaceColor = hThemeColors.TextBackColor.Color
            ' The surrounding back colour is always the dialog colour, enabled or not; only the
            ' face, text and border colours depend on the state.
            BackColor = hThemeColors.DialogBackColor.Color
            TextColor = hThemeColors.TextNormal.Color

            If HasFocus Then
                BorderColor = hThemeColors.BorderWithFocus.Color
            Else
                BorderColor = hThemeColors.BorderNormal.Color
            End If

        Else

            FaceColor = hThemeColors.TextBackColorDisabled.Color
            BackColor = hThemeColors.DialogBackColor.Color
            TextColor = hThemeColors.TextDisabled.Color
            BorderColor = hThemeColors.BorderDisabled.Color

        End If

        hThemeColors = Nothing

    End Sub

End Module
