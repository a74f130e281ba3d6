<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThemeDesigner
    Inherits System.Windows.Forms.Form

End Class
