' Holds the chosen print resolution and page orientation for printing.
Imports System.Drawing.Printing

Public Class FilerPrinterSetup
    Public Quality As PrinterResolution
    Public Landscape As Boolean = False
End Class
