Public Class frmThemeDesigner

End Class
