''' <summary>
''' Keeps an ordered list of named fields, each holding RTF text, and converts between that list and
''' one RTF string in which each field follows a "{\par\filerfield Name: }" marker. JoinFields
''' writes the markers after RTFIntro's output and adds a closing brace; SplitIntoFields cuts a
''' string on the same marker to rebuild the list. The list is an array grown by ReDim Preserve, and
''' Add, Delete, Clear and SplitIntoFields all keep Count equal to the number of filled slots. Name
''' lookups are case-insensitive in FieldIndexGivenName and RenameField, but exact in
''' GetRTFGivenFieldName and ChangeOrder.
''' </summary>
Public Class FieldEncoderAndDecoder
    Public Class FieldData
        Public FieldName As String = ""
        ''' <summary>
        ''' Writing this field directly skips the FixEnDashAndOther_RE_Problems pass that the RTF
        ''' setter applies.
        ''' </summary>
        Public mRTF As String = ""
        Public Property RTF() As String
            Get
                Return mRTF
            End Get
            Set(ByVal Value As String)
                mRTF = FixEnDashAndOther_RE_Problems(Value)
            End Set
        End Property
        Public Sub New(ByVal FieldName As String, ByVal Contents As String)
            Me.FieldName = FieldName
            ' Goes through the property, so constructor contents are filtered as well.
            RTF = Contents
        End Sub
    End Class

    Private mItems() As FieldData = Nothing
    Public Count As Integer = 0

#Region "Public Methods"
    ''' <summary>
    ''' Creates one empty field per template field, in template order. Only the field at
    ''' DefaultField receives MakeRTF(Contents), and only when that text is not empty. With three
    ''' fields and DefaultField = 1, fields 0 and 2 stay empty.
    ''' </summary>
    Public Sub New(ByVal Template As Templates.Template, ByVal Contents As String)
        Dim i As Integer
        For i = 0 To Template.Fields.Count - 1
            Add(Template.Fields(i).Name, "")
            If Template.DefaultField = i AndAlso Not RTFIsEmpty(Contents) Then
                Me(i).RTF = MakeRTF(Contents)
            End If
        Next
    End Sub
    Public Sub New()
        ' no action
    End Sub

    Public Default Property Item(ByVal Index As Integer) As FieldData
        Get
            Item = mItems(Index)
        End Get
        Set(ByVal Value As FieldData)
            mItems(Index) = Value
        End Set
    End Property
    Public Sub Clear()
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                mItems(i) = Nothing
            Next
        End If
        ' Leaves a one-slot array holding Nothing rather than no array, and Add overwrites that
        ' slot.
        ReDim mItems(0)
        Count = 0
    End Sub
    ''' <summary>
    ''' Names are not checked for duplicates, and name lookups return the first match.
    ''' </summary>
    Public Sub Add(ByVal FieldName As String, ByVal FieldText As String)
        Count += 1
        ReDim Preserve mItems(Count - 1)
        mItems(Count - 1) = New FieldData(FieldName, FieldText)
    End Sub
    ''' <summary>
    ''' Removes every entry with that name, not only the first. An unknown name leaves the list
    ''' unchanged, and removing the last field leaves mItems as Nothing with Count 0.
    ''' </summary>
    Public Sub Delete(ByVal FieldName As String)
        Dim n As Integer = FieldIndexGivenName(FieldName)
        Dim i, j As Integer

        If n <> -1 Then
            j = 0
            Dim NewItems() As FieldData = Nothing
            For i = 0 To UBound(mItems)
                If mItems(i).FieldName <> FieldName Then
                    ReDim Preserve NewItems(j)
                    NewItems(j) = mItems(i)
                    j += 1
                Else
                    mItems(i) = Nothing
                End If
            Next

            mItems = Nothing
            mItems = NewItems
            If mItems Is Nothing Then
                Count = 0
            Else
                Count = UBound(mItems) + 1
            End If
        End If
    End Sub
    Public Function GetRTFGivenFieldName(ByVal FieldName As String) As String
        For i As Integer = 0 To Count - 1
            If mItems(i).FieldName = FieldName Then
                Return mItems(i).RTF
            End If
        Next
        ' An empty string is returned both for a missing field and for an empty one.
        Return ""
    End Function
    Public Sub SplitIntoFields(ByVal Text As String)
        Dim x As Integer
        If Text = "" Then GoTo ReturnFalse

        x = Text.IndexOf("{\par\filerfield")
        ' Requires the marker after position 0, so text that lacks the marker or starts with it
        ' leaves the list untouched.
        If x > 0 Then
            Text = Text.Substring(x)
            ' Drops the final character, which is the closing brace that JoinFields appends.
            Text = Left(Text, Text.Length - 1)
            If Text <> "" Then
                Count = 0
                ' The text now starts with a marker, so y(0) is empty and the loop starts at 1.
                Dim y() As String = Split(Text, "{\par\filerfield ")
                Dim y2 As Integer
                For i As Integer = 1 To y.GetUpperBound(0)
                    ' For a segment "Title: }abc", InStr gives 6, so the name is "Title" and the
                    ' contents, taken from position 9, are "abc".
                    y2 = InStr(y(i), ": }")
                    If y2 > 0 Then
                        Count += 1
                        ReDim Preserve mItems(Count - 1)
                        mItems(Count - 1) = New FieldData(Left(y(i), y2 - 1), Mid(y(i), y2 + 3))
                    Else
                        ' A placeholder keeps one entry per marker even when a segment cannot be
                        ' parsed.
                        Count += 1
                        ReDim Preserve mItems(Count - 1)
                        mItems(Count - 1) = New FieldData("Decode Error!", "Decode Error!")
                    End If
                Next
            End If
        End If
ReturnFalse:
    End Sub
    ''' <summary>
    ''' With no fields this yields RTFIntro followed by "}". A name containing ": }" will not split
    ''' back correctly.
    ''' </summary>
    Public Function JoinFields() As String
        Dim RTFOut As String = RTFIntro()
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                RTFOut &= "{\par\filerfield " & mItems(i).FieldName & ": }" & mItems(i).RTF
            Next
        End If
        RTFOut &= "}"
        Return RTFOut
    End Function
    Public Sub Dispose()
        Clear()
    End Sub
#End Region

#Region "Utility Properties and Methods"
    Public Function FieldIndexGivenName(ByVal FieldName As String) As Integer
        For i As Integer = 0 To Count - 1
            If mItems(i).FieldName.ToLower = FieldName.ToLower Then Return i
        Next
        Return -1
    End Function
    Public Function RenameField(ByVal OldFieldName As String, ByVal NewFieldName As String) As Boolean
        Dim i As Integer = Me.FieldIndexGivenName(OldFieldName)
        If i <> -1 Then
            mItems(i).FieldName = NewFieldName
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True only if some field changes position. Fields A, B, C with names {"C","A"} become
    ''' C, A, B: C and A take slots 0 and 1, and the unnamed B fills slot 2.
    ''' </summary>
    Public Function ChangeOrder(ByVal FieldsNamesInDesiredOrder() As String) As Boolean
        Dim i, j As Integer
        Dim tData(Count - 1) As FieldData

        ChangeOrder = False
        For i = 0 To UBound(FieldsNamesInDesiredOrder)
            For j = 0 To Count - 1
                If mItems(j).FieldName = FieldsNamesInDesiredOrder(i) Then
                    tData(i) = mItems(j)
                    If i <> j Then ChangeOrder = True
                    Exit For
                End If
            Next
        Next
        ' Fields not named keep their original order after the named ones.
        Dim k As Integer = UBound(FieldsNamesInDesiredOrder) + 1
        For j = 0 To Count - 1
            ' Array.IndexOf compares FieldData references here, and k < Count stops writes past
            ' the end.
            If k < Count AndAlso Array.IndexOf(tData, mItems(j)) = -1 Then
                tData(k) = mItems(j)
                If k <> j Then ChangeOrder = True
                k += 1
            End If
        Next
        For i = 0 To Count - 1
            mItems(i) = tData(i)
        Next
    End Function
#End Region

End Class
