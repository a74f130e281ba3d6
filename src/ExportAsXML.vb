' Writes the same four-level filer tree as the flat export, but each node becomes one filer_object
' line of child elements, and progress appears as a breadcrumb in the status bar rather than on a
' progress bar. ExportFile resolves the filename, deletes an existing file only when Overwrite is
' set, and writes the header and templates. It then walks from parents to children with four
' nested queries ordered by title. Before each node is written, the names of deeper levels are
' cleared and UpdateXMLProgress shows the path down to it. Success depends on the top-level query
' returning a table with no error text.
Option Strict Off
Option Explicit On

Module ExportAsXML
    ''' <summary>
    ''' Picks the deepest non-empty name, checking Item first, and joins the path with "&gt;".
    ''' Cabinet "Home", Drawer "Work" and an empty Folder and Item give "Exporting: Home&gt;Work".
    ''' An empty StatusMessage suppresses the update entirely, so ExportFile runs silently when the
    ''' caller passes no start message.
    ''' </summary>
    Public Sub UpdateXMLProgress(ByVal StatusMessage As String, ByVal Cabinet As String, ByVal Drawer As String, ByVal Folder As String, ByVal Item As String)
        If StatusMessage <> "" Then
            If Item <> "" Then
                frmMain.SetStatusText(StatusMessage & ": " & Cabinet & ">" & Drawer & ">" & Folder & ">" & Item)
            ElseIf Folder <> "" Then
                frmMain.SetStatusText(StatusMessage & ": " & Cabinet & ">" & Drawer & ">" & Folder)
            ElseIf Drawer <> "" Then
                frmMain.SetStatusText(StatusMessage & ": " & Cabinet & ">" & Drawer)
            Else
                frmMain.SetStatusText(StatusMessage & ": " & Cabinet)
            End If
        End If
    End Sub

    ''' <summary>
    ''' One node per line, wrapped in filer_object. Level is formatted to two digits, so depth 3
    ''' becomes &lt;level&gt;03&lt;/level&gt;. Unlike the flat format, no ID is written. Only
    ''' Contents passes through EncodeContents; the label, template names and dates go between the
    ''' tags as given.
    ''' </summary>
    Private Sub WriteRecord(ByVal FH As IO.StreamWriter, ByVal Level As Integer, ByVal Label As String, ByVal Contents As String, ByVal Template As String, ByVal TemplateForChildren As String, ByVal DateCreated As String, ByVal DateEdited As String)
        ' Write record
        Dim Line As String = "<filer_object>" & _
                             "<level>" & Format(Level, "00") & "</level>" & _
                             "<label>" & Label & "</label>" & _
                             "<contents>" & EncodeContents(Contents) & "</contents>" & _
                             "<template>" & Template & "</template>" & _
                             "<template_for_children>" & TemplateForChildren & "</template_for_children>" & _
                             "<date_created>" & DateCreated & "</date_created>" & _
                             "<date_edited>" & DateEdited & "</date_edited>" & _
                             "</filer_object>"
        FH.WriteLine(Line)
    End Sub

    ''' <summary>
    ''' Takes the same parameters as the flat export's ExportFile but shows no progress bar.
    ''' StartMessage goes to the status bar at once and is reused as the prefix of every breadcrumb.
    ''' ErrStr is ByRef and is also passed to each child query.
    ''' </summary>
    Public Function ExportFile(ByVal fDB As FilerDatabase, ByVal Filename As String, ByVal Extension As String, ByVal Overwrite As Boolean, ByVal StartMessage As String, ByVal EndMessage As String, ByVal AppendTimeStamp As Boolean, ByRef ErrStr As String) As Boolean
        ' Export current FileFolder structure, and notes in NoteFiler flat-file format
        ' Return True on success
        Dim CabinetName As String = ""
        Dim Contents As String = ""
        Dim ParentID As Integer
        Dim RS As DataTable
        Dim Rows As Integer, Row As Integer
        Dim Level1 As String, Level2 As String, Level3 As String = ""
        Dim RS2 As DataTable
        Dim Exported As Boolean
        Dim ID As Integer, FH As IO.StreamWriter
        Dim DrawerName As String = ""
        Dim RS3 As DataTable
        Dim Row2 As Integer, Rows2 As Integer
        Dim Row3 As Integer, Row4 As Integer
        Dim RS4 As DataTable
        Dim FolderName As String = ""
        Contents = ""
        Dim Template As String = ""
        Dim TemplateForChildren As String = ""
        Dim DateCreated As String = ""
        Dim DateEdited As String = ""

        ExportFile = False
        If StartMessage <> "" Then frmMain.SetStatusText(StartMessage)

        ' Concatenating "" turns a Nothing filename into an empty string, so the check below
        ' reports it as missing.
        Filename = Filename & ""
        If Filename <> "" Then
            If AppendTimeStamp Then
                Filename = Filename & FileTimeStamp() & Extension              ' Add date/time to filename
            Else
                Filename = Filename & Extension
            End If
        End If

        ' Do backup
        If Filename <> "" AndAlso Dir(Filename) <> "" Then

            ' With Overwrite off, an existing file is left alone. The Dir check below then finds
            ' it, so nothing is written and False is returned without setting ErrStr.
            Try
                If Overwrite Then Kill(Filename)                     ' Kill file if it exists already, so it doesn't get appended to
            Catch ex As Exception
                ' The exception's own message is dropped; only this fixed text reaches the caller.
                ErrStr = "Could not delete existing file. Export failed."
                Return False
            End Try
        ElseIf Filename = "" Then
            ErrStr = "No filename specified."
            Return False
        End If
        If Dir(Filename) = "" Then
            ' Append is False, so a new UTF-8 file is created.
            FH = FileIO.FileSystem.OpenTextFileWriter(Filename, False, System.Text.Encoding.UTF8)               ' Overwrite old file
            If Not IsNothing(FH) Then                           ' Open text file FH
                ' Export templates 
                Dim Templates As Templates = GetLocalAndGlobalTemplates(fDB, False, True, True)
                FH.WriteLine("NoteFiler 4.0 Export")
                ' The templates keep their line breaks here, and each tag sits on its own line,
                ' unlike the flat export.
                FH.WriteLine("<templates>")
                FH.Write(Templates.ToString)
                FH.WriteLine("</templates>")

                ' Parent ID 0 is the top level. Each level requests the same seven columns, so the
                ' Item(0) to Item(6) reads line up.
                RS = fDB.AllChildrenOfParent(0, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)       ' Get first level
                If Not IsNothing(RS) Then
                    ' An error from the top-level query marks the export as failed and skips all
                    ' rows, though the file with its header and templates is still written and
                    ' closed.
                    Exported = (ErrStr = "")
                    If Exported Then                                  ' Check if recordset load failure
                        For Row = 0 To RS.Rows.Count - 1
                            ' Exit For leaves only this loop. Each enclosing loop sees the flag at
                            ' its next row and exits in turn, still disposing its table.
                            If gUserCancelled Then Exit For
                            Try
                                ID = RS.Rows(Row).Item(0)
                                CabinetName = RS.Rows(Row).Item(1)
                                Contents = RS.Rows(Row).Item(2)
                                Template = RS.Rows(Row).Item(3)
                                TemplateForChildren = RS.Rows(Row).Item(4)
                                DateCreated = RS.Rows(Row).Item(5)
                                DateEdited = RS.Rows(Row).Item(6)

                                'Write record [Level1]
                                DrawerName = "" : FolderName = "" : Level3 = ""
                                ' The deeper names are cleared first; otherwise the previous
                                ' sibling's drawer, folder or item would still appear in the
                                ' breadcrumb after this cabinet.
                                UpdateXMLProgress(StartMessage, CabinetName, DrawerName, FolderName, Level3)
                                WriteRecord(FH, 0, CabinetName, Contents, Template, TemplateForChildren, DateCreated, DateEdited)
                                ' ErrStr is passed on here, but Exported was already fixed above,
                                ' so an error from a child query does not change the result.
                                RS2 = fDB.AllChildrenOfParent(ID, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)
                            Catch
                                ' A failure anywhere in the Try leaves RS2 as Nothing and skips
                                ' this cabinet's subtree. If the failure came after WriteRecord,
                                ' the cabinet's line is already in the file.
                                RS2 = Nothing
                            End Try
                            If Not IsNothing(RS2) Then
                                For Row2 = 0 To RS2.Rows.Count - 1
                                    If gUserCancelled Then Exit For
                                    Try
                                        ID = RS2.Rows(Row2).Item(0)
                                        DrawerName = RS2.Rows(Row2).Item(1)
                                        Contents = RS2.Rows(Row2).Item(2)
                                        Template = RS2.Rows(Row2).Item(3)
                                        TemplateForChildren = RS2.Rows(Row2).Item(4)
                                        DateCreated = RS2.Rows(Row2).Item(5)
                                        DateEdited = RS2.Rows(Row2).Item(6)

                                        'Write record [Level1]
                                        FolderName = "" : Level3 = ""
                                        ' CabinetName still holds the enclosing cabinet, because
                                        ' only the outer loop assigns it, so the breadcrumb ends
                                        ' at this drawer.
                                        UpdateXMLProgress(StartMessage, CabinetName, DrawerName, FolderName, Level3)
                                        WriteRecord(FH, 1, DrawerName, Contents, Template, TemplateForChildren, DateCreated, DateEdited)
                                        RS3 = fDB.AllChildrenOfParent(ID, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)
                                    Catch
                                        RS3 = Nothing
                                    End Try
                                    If Not IsNothing(RS3) Then
                                        For Row3 = 0 To RS3.Rows.Count - 1
                                            If gUserCancelled Then Exit For
                                            Try
                                                ID = RS3.Rows(Row3).Item(0)
                                                FolderName = RS3.Rows(Row3).Item(1)
                                                Contents = RS3.Rows(Row3).Item(2)
                                                Template = RS3.Rows(Row3).Item(3)
                                                TemplateForChildren = RS3.Rows(Row3).Item(4)
                                                DateCreated = RS3.Rows(Row3).Item(5)
                                                DateEdited = RS3.Rows(Row3).Item(6)

                                                'Write record [Level1]
                                                Level3 = ""
                                                ' Level3 was cleared just above, so the breadcrumb
                                                ' stops at the folder, for example "Exporting:
                                                ' Home>Work>Taxes".
                                                UpdateXMLProgress(StartMessage, CabinetName, DrawerName, FolderName, Level3)
                                                WriteRecord(FH, 2, FolderName, Contents, Template, TemplateForChildren, DateCreated, DateEdited)
                                                RS4 = fDB.AllChildrenOfParent(ID, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)
                                            Catch
                                                RS4 = Nothing
                                            End Try
                                            If Not IsNothing(RS4) Then
                                                For Row4 = 0 To RS4.Rows.Count - 1
                                                    If gUserCancelled Then Exit For
                                                    Try
                                                        ID = RS4.Rows(Row4).Item(0)
                                                        Level3 = RS4.Rows(Row4).Item(1)
                                                        Contents = RS4.Rows(Row4).Item(2)
                                                        Template = RS4.Rows(Row4).Item(3)
                                                        TemplateForChildren = RS4.Rows(Row4).Item(4)
                                                        DateCreated = RS4.Rows(Row4).Item(5)
                                                        DateEdited = RS4.Rows(Row4).Item(6)

                                                        'Write record [Level1]
                                                        UpdateXMLProgress(StartMessage, CabinetName, DrawerName, FolderName, Level3)
                                                        ' Level3 holds the item's title here, so the
                                                        ' breadcrumb shows all four names.
                                                        WriteRecord(FH, 3, Level3, Contents, Template, TemplateForChildren, DateCreated, DateEdited)
                                                    Catch
                                                        ' At the deepest level a failed row is skipped,
                                                        ' and its remaining siblings continue.
                                                    End Try
                                                    ' Processes pending window messages between nodes,
                                                    ' so the form keeps repainting the status text
                                                    ' during the export.
                                                    Application.DoEvents()
                                                Next
                                                ' Releases this folder's child table before the next
                                                ' folder queries its own.
                                                RS4.Dispose() : RS4 = Nothing
                                            End If
                                            Application.DoEvents()
                                        Next
                                        RS3.Dispose() : RS3 = Nothing
                                    End If
                                    Application.DoEvents()
                                Next
                                RS2.Dispose() : RS2 = Nothing
                            End If
                            Application.DoEvents()
                        Next
                    End If
                    ' Exported is set before the loops, so a partial file from an early stop on
                    ' cancel still counts as exported.

                    If EndMessage <> "" Then frmMain.SetStatusText(EndMessage)
                    ' RS is disposed only when the query returned it, while FH below is closed
                    ' whenever it was opened.
                    RS.Dispose() : RS = Nothing
                End If
                FH.Close() : FH = Nothing
            End If
        End If
        ' True only when the top-level query returned a table and left ErrStr empty; rows skipped
        ' by a Catch do not change it.
        Return Exported
    End Function
End Module
