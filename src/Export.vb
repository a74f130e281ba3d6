' Writes the whole filer tree to a tab-separated UTF-8 text file, four levels deep, one line per
' node. ExportFile builds the final filename, deletes or refuses an existing file, and writes a
' header line and the templates. It then walks the tree with four nested loops, each querying the
' children of the current node's ID sorted by title without regard to case, and passes every node
' to WriteRecord with its depth from 0 to 3. A shared progress counter, the global cancel flag and
' Application.DoEvents are touched once per node. The result is True once the top-level query
' returns a table, even if later rows fail or the user cancels.
Option Strict Off
Option Explicit On

Module Export
    ''' <summary>
    ''' Emits one record line: the depth as two digits joined directly to the label with no
    ''' separator, then the contents through EncodeContents, the two template names, the two dates
    ''' and the ID, separated by tabs. For Level 2, Label "Recipes" and ID 17, the line starts
    ''' "02Recipes" and ends with a tab and 17. Only Contents passes through EncodeContents; every
    ''' other field is written as given.
    ''' </summary>
    Public Sub WriteRecord(ByVal FH As IO.StreamWriter, ByVal Level As Integer, ByVal Label As String, ByVal Contents As String, ByVal Template As String, ByVal TemplateForChildren As String, ByVal DateCreated As String, ByVal DateEdited As String, ByVal ID As Integer)
        ' Write record
        Dim Line As String = Format(Level, "00") & Label & vbTab & EncodeContents(Contents) & vbTab & Template & vbTab & TemplateForChildren & vbTab & DateCreated & vbTab & DateEdited & vbTab & ID
        FH.WriteLine(Line)
    End Sub

    ''' <summary>
    ''' Filename and Extension are concatenated, with FileTimeStamp() between them when
    ''' AppendTimeStamp is set, so "Notes" and ".txt" give "Notes.txt". ErrStr is ByRef and is also
    ''' passed to every child query. If the file exists and Overwrite is False, the function returns
    ''' False without writing anything.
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
        Dim Records As Integer = 0
        Dim Total As Integer
        ExportFile = False
        Records = 0
        ' The progress maximum is the record count of frmMain.fDB, and Records counts the nodes
        ' handed to WriteRecord against it.
        Total = frmMain.fDB.RecordCount
        If StartMessage = "" Then StartMessage = "Exporting..."
        StartProgress((StartMessage), Total)

        ' Concatenating an empty string turns a Nothing filename into "", so the empty-name checks
        ' below catch it.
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
            If Overwrite Then
                ' Kill file if it exists already, so it doesn't get appended to
                Try : Kill(Filename) : Catch ex As Exception : ErrStr = "Could not delete existing file. Backup failed: " & ex.Message : EndProgress("Press F1 for help.") : Return False : End Try
            Else
                ' An existing file with Overwrite off ends the export here, and ErrStr stays as
                ' the caller passed it.
                EndProgress("Press F1 for help.") : Return False
            End If
        ElseIf Filename = "" Then
            ErrStr = "No filename specified." : EndProgress("Press F1 for help.") : Return False
        End If
        If Dir(Filename) = "" Then
            ' Append is False and the encoding is UTF-8, so the writer starts a fresh file.
            FH = FileIO.FileSystem.OpenTextFileWriter(Filename, False, System.Text.Encoding.UTF8)               ' Overwrite old file
            If Not IsNothing(FH) Then                           ' Open text file FH
                ' Export templates 

                Dim Templates As Templates = GetLocalAndGlobalTemplates(fDB, False, True, True)
                FH.WriteLine("NoteFiler 4.0 Export")
                FH.Write("<templates>")
                ' Line breaks are stripped from the templates text, so the whole block stays on
                ' one line between its tags and the rest of the file stays one node per line.
                FH.Write(Templates.ToString.Replace(vbNewLine, ""))
                FH.WriteLine("</templates>")


                ' Parent ID 0 selects the top level. Every level requests the same seven columns
                ' in the same order, and the Item(0) to Item(6) reads below depend on that order.
                RS = fDB.AllChildrenOfParent(0, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)       ' Get first level
                If Not IsNothing(RS) Then
                    ' If the query returned a table but set ErrStr, every row is skipped, yet
                    ' Exported still becomes True below.
                    If ErrStr = "" Then                                  ' Check if recordset load failure
                        For Row = 0 To RS.Rows.Count - 1
                            ' Exit For leaves only this loop. Each enclosing loop sees the flag at
                            ' its next row and exits too, so a cancel unwinds level by level and
                            ' each table is still disposed.
                            If gUserCancelled Then Exit For
                            Try
                                ' Each read converts a DataRow value through late binding under
                                ' Option Strict Off. A value that cannot convert jumps to the
                                ' Catch.
                                ID = RS.Rows(Row).Item(0)
                                CabinetName = RS.Rows(Row).Item(1)
                                Contents = RS.Rows(Row).Item(2)
                                Template = RS.Rows(Row).Item(3)
                                TemplateForChildren = RS.Rows(Row).Item(4)
                                DateCreated = RS.Rows(Row).Item(5)
                                DateEdited = RS.Rows(Row).Item(6)

                                ' Progress is reported before the increment, so the first node
                                ' reports 0 and the last reports one less than the number written.
                                UpdateProgress(Records) : Records = Records + 1
                                'Write record [Level1]
                                WriteRecord(FH, 0, CabinetName, Contents, Template, TemplateForChildren, DateCreated, DateEdited, ID)
                                ' This node's ID selects its children for the next loop.
                                RS2 = fDB.AllChildrenOfParent(ID, "ID, Title, Contents, Template, TemplateForChildren, Created, Edited", "ORDER BY [Title] COLLATE NOCASE", ErrStr)               ' Get next level
                            Catch
                                ' Any failure while reading, writing or querying this node leaves
                                ' RS2 as Nothing, so the node's whole subtree is skipped. If the
                                ' failure came after WriteRecord, the node's own line is already
                                ' in the file.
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

                                        UpdateProgress(Records) : Records = Records + 1
                                        'Write record [Level1]
                                        WriteRecord(FH, 1, DrawerName, Contents, Template, TemplateForChildren, DateCreated, DateEdited, ID)
                                        ' Same query as the level above, keyed on the drawer's ID;
                                        ' a failure here skips only this drawer's folders.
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

                                                UpdateProgress(Records) : Records = Records + 1
                                                'Write record [Level1]
                                                WriteRecord(FH, 2, FolderName, Contents, Template, TemplateForChildren, DateCreated, DateEdited, ID)
                                                ' Children of this folder become the deepest level
                                                ' written; nothing below level 3 is ever queried.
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

                                                        UpdateProgress(Records) : Records = Records + 1
                                                        'Write record [Level1]
                                                        WriteRecord(FH, 3, Level3, Contents, Template, TemplateForChildren, DateCreated, DateEdited, ID)
                                                    Catch
                                                        ' At the deepest level a failed row is skipped and
                                                        ' its siblings continue, as at the levels above,
                                                        ' which skip only the failed node.
                                                        Continue For
                                                    End Try
                                                    ' Processes pending window messages between nodes,
                                                    ' so the form stays responsive during a long export
                                                    ' on the UI thread.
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
                    ' Set whenever the top-level query returned a table, whether rows were
                    ' skipped, failed or cancelled.
                    Exported = True
                    EndProgress("Press F1 for help.")
                    If EndMessage <> "" Then frmMain.SetStatusText(EndMessage)
                    RS.Dispose() : RS = Nothing
                End If
                ' Closing flushes the writer. It also runs when the top-level query returned
                ' Nothing, which leaves a file holding only the header and templates.
                FH.Close() : FH = Nothing
            End If
        End If
        ' False when the top-level query returned Nothing; the early returns above cover naming
        ' and overwrite failures.
        Return Exported
    End Function
End Module
