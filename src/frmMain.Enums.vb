' Declares two enums for the main form: help contexts for file operations, and whether a menu
' applies to the contents or the filer box.
Imports System.Windows.Forms
Imports FilerElements
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Enum HelpContexts
        Backup
        Compact
        Import
        Merge
        NewFile
        Open
        Restore
        SaveAs
    End Enum

    Public Enum MenuContext
        Contents
        FilerBox
    End Enum

End Class
