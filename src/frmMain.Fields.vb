Imports System.Drawing.Printing
Imports System.Threading
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Dim mCurrentID As Integer

    ''' <summary>
    ''' A DataFormats.Format pairs a clipboard format name with the numeric id Windows registered
    ''' for it. The field stays Nothing until it is set.
    ''' </summary>
    Dim FilerFormat As DataFormats.Format

    ''' <summary>
    ''' An IntPtr is a plain value that starts as IntPtr.Zero. The garbage collector never frees the
    ''' native resource it refers to, so that resource must be released explicitly.
    ''' </summary>
    Dim mSQLiteDll As IntPtr
    ' detect if the shift key is currently down -- used to determine if Ctrl-1-9 or Shift-Alt-1-9

    'the link add form

    'web browser members
    'holds the unique ID for a link we want to go to

    'used to determine what kind of browser action we are currently dealing with

#Region " Potential Help Contexts "
#End Region

End Class
