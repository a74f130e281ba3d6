Imports System.IO

''' <summary>
''' The File menu's jobs: close, backup, compact, import, export, merge helpers, rename and delete.
''' </summary>
Partial Public Class frmMain

    Public Sub CloseFile()
    End Sub

    Private Sub Backup()
    End Sub

    Private Function Backup(ByVal FileName As String, ByVal Extension As String, ByVal Overwrite As Boolean, ByVal AppendTimeStamp As Boolean, ByRef Message As String) As Boolean
    End Function

    Private Sub Compact(ByVal Quiet As Boolean)
    End Sub

    Private Sub Import()
    End Sub

    Private Sub Export()
    End Sub

    Private Sub RenameFile()
    End Sub

    Private Sub DeleteFile()
    End Sub

    Private Function CreateTemporaryMergeTable() As Boolean
    End Function

    Private Function CookieCrum(ByVal Level As Integer) As String
    End Function

    Private Sub AddRecordToMergeTable(ByVal DestDB As FilerDatabase, ByVal IsImportDB As Boolean, ByVal ID As Integer, ByVal CookieCrum As String, _
                                      ByVal Contents As Object, ByVal Template As Object, ByVal TemplateForChildren As Object, _
                                      ByVal Created As String, ByVal Edited As String)
    End Sub

End Class
