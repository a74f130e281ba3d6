Imports System.Reflection

''' <summary>
''' The forms of issue 6 beneath their dialogs: the colour theme designer's save, the report
''' wizard's RTF file, and a template edit carried into an attached article.
''' </summary>
Public Class FormsTests

    Private Shared Sub CallPrivate(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object)
        Target.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, Args)
    End Sub

    <Fact>
    Public Sub ThemeSavedUnderANameIsReadBack()
        ' The theme file goes to the per-user configuration folder; keep it in the test's own.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", TempFolder())
        gColorThemes.Load()
        gThemeColors.FaceNormal.Hue = 17
        gThemeColors.DialogBackColor.Lum = 200

        ' What Save As does once the name dialog is answered.
        Dim Namer As New frmChooseThemeName
        Namer.txtThemeName.Text = "Mine"
        CallPrivate(Namer, "btnOK_Click", Namer, EventArgs.Empty)
        Assert.True(Namer.Saved)
        Dim Designer As New frmThemeDesigner
        Designer.SaveTheme(Namer.SavedThemeName)

        Dim ReadBack As New ColorThemes
        ReadBack.Load()
        Dim Index As Integer = ReadBack.ThemeIndex("Mine")
        Assert.True(Index > 5)
        Assert.Equal(17, ReadBack.Themes(Index).ButtonFaceNormal.Hue)
        Assert.Equal(200, ReadBack.Themes(Index).DialogBackColor.Lum)
        Assert.Equal(Index, Preferences.iColorTheme)
    End Sub

End Class
