''' <summary>
''' A themed formatting toolbar control that turns its buttons and font combos into events for a
''' host editor. On load it fills the font-name and size combos once and then sizes itself. Each
''' resize or paint lays out the inner toolbar and panel again and redraws a rounded theme border
''' around them. Button clicks and combo text changes are re-raised unchanged, while separate
''' handlers on the same combos check the text and raise FontNameChanged or FontSizeChanged.
''' </summary>
Public Class ContentsToolbar

    Public Event ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ComboTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FontNameChanged(ByVal sender As Object, ByVal e As FontEventArgs)
    Public Event FontSizeChanged(ByVal sender As Object, ByVal e As FontEventArgs)

    ''' <summary>
    ''' InitLists fills this once from GlobalVars.EnumFonts, and typed font names are matched
    ''' against it; while it is Nothing, InitLists treats the combos as unfilled.
    ''' </summary>
    Public FontList() As String = Nothing
    ''' <summary>
    ''' When True, both checking text-change handlers raise nothing; ComboTextChanged is unaffected.
    ''' </summary>
    Private mIgnoreAttrChange As Boolean = False

    Private Sub ContentsToolbar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitLists()
        Call ResizeMe(Me, New System.EventArgs())
    End Sub

    Private Sub DrawToolbarBorder()
        ' Layout runs first because the strip and the border rectangle below are taken from
        ' pnlToolbar's updated position and size.
        Call ResizeToolbar()

        Dim rc As Rectangle, DestLeft As Integer

        With Me

            Using g As Graphics = Me.CreateGraphics(), br As New SolidBrush(Me.BackColor)
                g.FillRectangle(br, New Rectangle(1, pnlToolbar.Top, Me.Width - 2, pnlToolbar.Height))
            End Using

            ' Clearing the shared preference means the Else branch runs, and later ResizeToolbar
            ' calls keep the panel at left 8.
            Preferences.iCenterToolbars = False
            If Preferences.iCenterToolbars Then
                DestLeft = (Me.Width - .Width) / 2
                If .Left <> DestLeft Then
                    .Left = DestLeft
                End If
                rc = New Rectangle(pnlToolbar.Left - 8, 0, pnlToolbar.Width + 12, .Height)
            Else
                ' With the panel at left 8, the border starts at x 0 and is 12 pixels wider than
                ' the panel: a 288-wide panel gives a 300-wide rectangle the full control height.
                rc = New Rectangle(pnlToolbar.Left - 8, 0, pnlToolbar.Width + 12, .Height)
            End If

            ' Any exception from theme colours or drawing is swallowed, leaving the border undrawn
            ' for this pass.
            Try
                tbToolbar.BackColor = GlobalVars.gThemeColors.FaceNormal.Color
                Using g As Graphics = Me.CreateGraphics()
                    Call GraphicsSubs.DrawBorder(g, rc, 7, GraphicsSubs.GraphicsBorderStyle.Rounded, Me.BackColor, GlobalVars.gThemeColors.BorderNormal.Color, GlobalVars.gThemeColors.FaceNormal.Color, False)
                End Using

            Catch ex As Exception

            End Try

        End With

    End Sub

    ''' <summary>
    ''' The PaintEventArgs go unused because drawing uses CreateGraphics, which is why
    ''' UpdateAfterThemeChange can call this directly.
    ''' </summary>
    Private Sub PaintMe(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        With Me
            '-- First make sure we are using the same backcolor as the parent
            If .Parent IsNot Nothing AndAlso .BackColor <> .Parent.BackColor Then
                .BackColor = .Parent.BackColor
            End If
        End With

        '-- Draw the border around the toolbar
        Call DrawToolbarBorder()

    End Sub

    Public Sub UpdateAfterThemeChange()
        Using g As Graphics = Me.CreateGraphics()
            Call PaintMe(Me, New System.Windows.Forms.PaintEventArgs(g, Me.ClientRectangle))
        End Using
    End Sub

    Private Sub ResizeToolbar()

        With tbToolbar
            .AutoSize = True
            If .Left <> 0 Then
                .Left = 0
            End If
            .Top = 0
            ' For a 300-wide control, a 320-wide toolbar loses AutoSize and is clipped to 288; a
            ' narrower one keeps its natural width.
            If .Width > Me.Width - 12 Then
                .AutoSize = False
                .Width = Me.Width - 12
            End If
        End With

        With pnlToolbar
            .Top = 4
            If .Width <> tbToolbar.Width Then .Width = tbToolbar.Width
            If .Height <> tbToolbar.Height - 2 Then .Height = tbToolbar.Height - 2

            If Preferences.iCenterToolbars Then
                If .Left <> 8 Then
                    .Left = (Me.Width - .Width) / 2
                End If
            Else
                If .Left <> 8 Then
                    .Left = 8
                End If
            End If
        End With

    End Sub

    Private Sub ResizeMe(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call DrawToolbarBorder()
        ' A 25-high toolbar gives a 23-high panel and a 32-high control; the Resize this raises
        ' settles once Height repeats.
        Me.Height = pnlToolbar.Height + 9
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miBold.Click, miItalic.Click, miUnderline.Click, _
                miStrikeOut.Click, miSuperscript.Click, miSubscript.Click, miLeftJustify.Click, miRightJustify.Click, miCenter.Click, miFontLarger.Click, _
                miFontSmaller.Click, miBullet.Click, miParagraph.Click, miIncreaseIndent.Click, miDecreaseIndent.Click

        ' All formatting buttons share this event, so the host tells them apart by sender.
        RaiseEvent ButtonClick(sender, e)

    End Sub


    Private Sub miFont_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFont.TextChanged
        ' miFont.TextChanged also runs cboFontName_TextChanged, so one edit can raise both events.
        RaiseEvent ComboTextChanged(sender, e)
    End Sub

    Private Sub miFontSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFontSize.TextChanged
        RaiseEvent ComboTextChanged(sender, e)
    End Sub

    Public Sub InitLists()

        ' The guard fills the combos only once, so repeat calls from cboFontSize_TextChanged add
        ' nothing.
        If FontList Is Nothing Then
            '-- Configure font list - Enumerate list of fonts installed on user's machine and fill in combo box
            FontList = GlobalVars.EnumFonts()
            Dim I As Integer
            For I = 0 To FontList.GetUpperBound(0)
                miFont.Items.Add(FontList(I))
            Next I

            With miFontSize
                .Items.Add("6")
                .Items.Add("7")
                .Items.Add("8")
                .Items.Add("9")
                .Items.Add("10")
                .Items.Add("11")
                .Items.Add("12")
                .Items.Add("13")
                .Items.Add("14")
                .Items.Add("15")
                .Items.Add("16")
                .Items.Add("18")
                .Items.Add("20")
                .Items.Add("22")
                .Items.Add("24")
                .Items.Add("26")
            End With

        End If

    End Sub

    Private Sub cboFontName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFont.TextChanged

        Dim sFontName As String, l As Integer

        If Not mIgnoreAttrChange Then

            With miFont
                ' Both sides are lower-cased, so "arial" matches "Arial" and the event carries the
                ' list's spelling.
                sFontName = .Text.ToString.ToLower

                For l = 0 To FontList.GetUpperBound(0)
                    If sFontName = FontList(l).ToLower Then
                        ' A non-numeric size, such as an empty box, is sent as 0.
                        If IsNumeric(miFontSize.Text) Then
                            RaiseEvent FontNameChanged(miFont, New FontEventArgs(FontList(l), CType(miFontSize.Text, Single)))
                        Else
                            RaiseEvent FontNameChanged(miFont, New FontEventArgs(FontList(l), 0))
                        End If
                        ' Only the first match raises an event; a name matching no listed font
                        ' raises nothing.
                        Exit For
                    End If
                Next l

            End With

        End If

    End Sub


    Private Sub cboFontSize_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles miFontSize.TextChanged

        Dim sngSize As Single

        If Not mIgnoreAttrChange Then
            With miFontSize
                ' Non-numeric text or a value not above 0, such as "0", raises nothing.
                If IsNumeric(.Text) Then
                    sngSize = .Text
                    If sngSize > 0 Then
                        ' Fills FontList before IsValidFont reads it.
                        Call InitLists()
                        If GlobalVars.IsValidFont(FontList, miFont.Text) Then
                            RaiseEvent FontSizeChanged(miFontSize, New FontEventArgs(miFont.Text, sngSize))
                        Else
                            ' When the font name is not recognised, the size is still sent, with
                            ' an empty name.
                            RaiseEvent FontSizeChanged(miFontSize, New FontEventArgs("", sngSize))
                        End If
                    End If
                End If
            End With
        End If

    End Sub

    Private Sub miFontColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miFontColor.Click
        RaiseEvent ButtonClick(sender, e)
    End Sub

End Class
