''' <summary>
''' Holds a list of note templates, each owning an ordered list of fields, and turns the whole
''' structure into one delimited text string and back. The text nests four levels: templates joined
''' by one delimiter, each template's Name=value properties joined by a second, the fields inside
''' the Fields property joined by a third, and each field's Name=value pairs joined by a fourth.
''' Parsing walks down the same levels: Templates.FromString builds Template objects,
''' Template.FromString hands the Fields value to TemplateFields.FromString, and that hands each
''' piece to TemplateField.FromString. Both collections keep their items in an array plus a separate
''' count, growing it with ReDim Preserve on each add and rebuilding it on each remove. Templates
''' are found by index or by name, and the duplicate checks in the Add overloads compare name and
''' location together.
''' </summary>
Public Class Templates

    ' These two delimiters should be impossible in normal text, thus when one is found in the baggage it alerts the reading
    '   subroutines to what type of data is coming next.
    Const TemplateDelimiter As String = "<:t:e:m:p:l:a:t:e:s:>"
    ''' <summary>
    ''' The four delimiters nest from outermost to innermost: templates, template properties,
    ''' fields, field properties. Each Split only separates text at its own level, so a name, note
    ''' or default value that contains one of these strings would be cut at the wrong place when it
    ''' is read back.
    ''' </summary>
    Const TemplatePropertyDelimiter As String = "<:t:e:m:p:l:a:t:e:>"
    Const FieldDelimiter As String = "<:f:i:e:l:d:>"
    Const FieldPropertyDelimiter As String = "<:p:r:o:p:>"

    ''' <summary>
    ''' Template.ToString writes this as its numeric value ("Location=1"), and Template.FromString
    ''' reads it back with CInt.
    ''' </summary>
    Public Enum TemplateLocations
        GlobalDB = 0          '   note table the template applies to
        LocalDB = 1           '   note table the template applies to
        LocalOrGlobal = 2     '   used where it database type does not matter
    End Enum

    ''' <summary>
    ''' Written into a field's text as its numeric value and read back by implicit conversion from
    ''' that text in TemplateField.FromString.
    ''' </summary>
    Public Enum DisplayStyles
        Normal = 0
        Bulleted = 1
        Numbered = 2
    End Enum

    ''' <summary>
    ''' TemplateField starts both TitleFontSize and BodyFontSize at DontAlter, and its Clear
    ''' restores that value.
    ''' </summary>
    Public Enum FontSizes
        DontAlter = 0
        Plus1 = 1
        Plus2 = 2
        Plus3 = 3
        Plus4 = 4
        Plus5 = 5
        Plus6 = 6
        Plus7 = 7
        Plus8 = 8
        Plus9 = 9
    End Enum


    ''' <summary>
    ''' Only drops references. Afterwards the item array is Nothing while the count keeps its old
    ''' value, so no other member should be called on this instance once this has run.
    ''' </summary>
    Public Sub Dispose()
        ' Release memory (items)
        If mCount > 0 Then
            ' Me.Count returns mCount, so this visits exactly the slots that hold items.
            For Index As Integer = 0 To Me.Count - 1
                mItems(Index) = Nothing
            Next
        End If
        ' Release memory (array)
        mItems = Nothing
    End Sub

    '-------------------------------------------------------
    ' Templates consists of a collection of Template objects 
    '-------------------------------------------------------

    Private mCount As Integer = 0
    ''' <summary>
    ''' Slots 0 to mCount - 1 hold the templates. The array is Nothing until the first add or parse,
    ''' and ReDim Preserve on a Nothing array simply creates it, so the Add methods need no special
    ''' first case.
    ''' </summary>
    Private mItems() As Template = Nothing

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Parses the text straight away, so the new collection holds whatever templates the text
    ''' describes.
    ''' </summary>
    Public Sub New(ByVal TemplateAsText As String)
        FromString(TemplateAsText)
    End Sub

    Public Sub FromString(ByVal TemplateAsText As String)
        ' Convert a text string into one or more new Template Objects
        ' Does not clear existing items.
        Dim TemplateText() As String

        ' Resets the count and the array before parsing, so any templates already in the
        ' collection are discarded and replaced by those in the text.
        mCount = 0
        ReDim mItems(0)

        ' Strings.Split returns one element even for empty input, so an empty string still
        ' produces one Template, parsed from empty text and therefore left at the values set by
        ' Template.Clear.
        TemplateText = Strings.Split(TemplateAsText, TemplateDelimiter)

        For TemIndex As Integer = 0 To TemplateText.GetUpperBound(0)
            mCount += 1
            ReDim Preserve mItems(0 To mCount - 1)
            mItems(mCount - 1) = New Template
            mItems(mCount - 1).FromString(TemplateText(TemIndex))
        Next TemIndex
    End Sub

    ''' <summary>
    ''' Items are joined with the delimiter between them and none at the end, so FromString splits
    ''' the result back into the same number of templates. Example: three templates give "T0 D T1 D
    ''' T2", and Split gives three pieces. An empty collection gives "", which FromString reads back
    ''' as one unnamed template.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim TemplateAsText As String = ""

        For Index As Integer = 0 To mCount - 1
            If Index = mCount - 1 Then
                ' The last one does not need a template delimiter after it.
                TemplateAsText += mItems(Index).ToString()
            Else
                TemplateAsText += mItems(Index).ToString() & TemplateDelimiter
            End If
        Next

        Return TemplateAsText
    End Function

    ''' <summary>
    ''' A numeric key, including a numeric string such as "3", is treated as an index, so a template
    ''' whose name is all digits cannot be found by name here. Any other key is compared by exact,
    ''' case-sensitive name.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Object) As Template
        Get
            If IsNumeric(Index) Then
                ' An index outside 0 to mCount - 1 falls through to Nothing. CInt rounds a
                ' fractional key to the nearest even integer, so 1.5 selects item 2.
                If mCount > 0 AndAlso (CInt(Index) >= 0 And CInt(Index) <= mCount - 1) Then
                    Return mItems(CInt(Index))
                End If
            Else
                ' Assume it is a template name
                For i As Integer = 0 To mCount - 1
                    ' Location is not compared, so when the same name exists in both GlobalDB and
                    ' LocalDB, the one added first is returned.
                    If CStr(Index) = mItems(i).TemplateName Then
                        Return mItems(i)
                    End If
                Next
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCount
        End Get
    End Property

    ''' <summary>
    ''' Builds a fully specified template. A name counts as a duplicate only when it has the same
    ''' location, so one name may exist once per location. On a duplicate, this returns Nothing and
    ''' sets ErrStr. Created and Edited are stored as the text given, replacing the stamps set by
    ''' the Template constructor.
    ''' </summary>
    Public Function Add(ByVal TemplateName As String, ByVal Fields As String, ByVal Notes As String, _
                        ByVal Creator As String, ByVal Created As String, ByVal Editor As String, ByVal Edited As String, _
                        ByVal TemplateLocation As TemplateLocations, ByVal DefaultField As Integer, _
                        ByRef ErrStr As String) As Template
        ' Add a new Template object to this collection
        Dim NewTemplate As Template = Nothing
        Dim NameIsUnique As Boolean

        ErrStr = ""

        NameIsUnique = True
        If mCount > 0 Then
            For i As Integer = 0 To mCount - 1
                If mItems(i).TemplateName = TemplateName AndAlso mItems(i).Location = TemplateLocation Then
                    NameIsUnique = False
                    ErrStr = "A template with the same name already exists."
                    Exit For
                End If
            Next
        End If

        If NameIsUnique Then
            NewTemplate = New Template
            If Not IsNothing(NewTemplate) Then
                With NewTemplate
                    .TemplateName = TemplateName
                    ' Fields text is parsed in the TemplateFields format, replacing the empty list
                    ' the new Template starts with.
                    .Fields.FromString(Fields)
                    .Notes = Notes
                    .Creator = Creator
                    .Editor = Editor
                    .Created = Created
                    .Edited = Edited
                    .Location = TemplateLocation
                    .DefaultField = DefaultField
                End With
                ' The array grows by exactly one slot per add, so its length always equals mCount
                ' after this.
                mCount += 1
                ReDim Preserve mItems(0 To mCount - 1)
                mItems(mCount - 1) = NewTemplate
            End If
        End If

        Return NewTemplate
    End Function

    ' ADDED: 20061030
    Public Function Add(ByVal Name As String, ByVal TemplateType As TemplateLocations, ByRef ErrStr As String) As Template
        ' Add a new Template object to this collection
        Dim NewTemplate As Template = Nothing
        ' This overload applies the same name-plus-location duplicate rule, but it fills in
        ' placeholder values instead of taking them from the caller. It returns Nothing and sets
        ' ErrStr when the name is already taken.
        Dim NameIsUnique As Boolean

        ErrStr = ""

        NameIsUnique = True
        If mCount > 0 Then
            For i As Integer = 0 To mCount - 1
                If mItems(i).TemplateName = Name AndAlso mItems(i).Location = TemplateType Then
                    NameIsUnique = False
                    ErrStr = "A template with the same name already exists."
                    Exit For
                End If
            Next
        End If

        If NameIsUnique Then
            NewTemplate = New Template
            If Not IsNothing(NewTemplate) Then
                ' The following defaults are used when Add() is used
                With NewTemplate
                    .TemplateName = Name
                    ' TemplateFields.Add sets both Name and Title of this field to "<Edit Me>".
                    ' DefaultField is not set here, so it keeps the -1 from the Template field
                    ' initializer.
                    .Fields.Add("<Edit Me>") ' Add one dummy field
                    .Notes = ""
                    .Creator = "Unknown"
                    .Editor = "Unknown"
                    ' Overwrites the stamps the Template constructor already set, using fresh
                    ' calls.
                    .Created = TimeStamp_Create()
                    .Edited = TimeStamp_Create()
                    .Location = TemplateType ' Assume the DB in use when adding a template
                End With
                mCount += 1
                ReDim Preserve mItems(0 To mCount - 1)
                mItems(mCount - 1) = NewTemplate
            End If
        End If

        Return NewTemplate
    End Function

    ''' <summary>
    ''' Stores the given object itself, not a copy, so later changes the caller makes to t appear in
    ''' the collection.
    ''' </summary>
    Public Function Add(ByVal t As Template, ByRef ErrStr As String) As Template
        ' Add a copy of the given Template as a new member of this collection
        ErrStr = ""
        ' When t is Nothing, nothing is added and ErrStr stays empty.
        If Not IsNothing(t) Then
            Dim NameIsUnique As Boolean
            NameIsUnique = True
            If mCount > 0 Then
                For i As Integer = 0 To mCount - 1
                    If mItems(i).TemplateName = t.TemplateName AndAlso mItems(i).Location = t.Location Then
                        NameIsUnique = False
                        ErrStr = "A template with the same name already exists."
                        Exit For
                    End If
                Next
            End If

            ' On a duplicate t is still returned, so callers must check ErrStr rather than the
            ' return value to learn whether it was added.
            If NameIsUnique Then
                ' Add a ref to the aTemplate object directly - assume it is done copying
                mCount += 1
                ReDim Preserve mItems(0 To mCount - 1)
                mItems(mCount - 1) = t
            End If
        End If
        Return t
    End Function

    ''' <summary>
    ''' Unlike the Add overloads, the duplicate check compares only the name, with no location. The
    ''' name checked is the Name argument, while the stored name comes from the "Name=" entry inside
    ''' Text, and the two can differ.
    ''' </summary>
    Public Sub AddFromString(ByVal Name As String, ByVal Text As String, ByRef ErrStr As String)
        ' Add a new template from an existing text - Load().
        Dim idx As Integer
        Dim NewTemplate As Template

        ErrStr = ""

        Dim NameIsUnique As Boolean
        NameIsUnique = True
        If mCount > 0 Then
            For idx = 0 To mCount - 1
                If mItems(idx).TemplateName = Name Then
                    NameIsUnique = False
                    ErrStr = "A template with the same name already exists."
                    Exit For
                End If
            Next
        End If

        If NameIsUnique Then
            NewTemplate = New Template
            If Not IsNothing(NewTemplate) Then
                ' Parsing replaces every default of the new object with the values found in Text,
                ' as Template.FromString clears first.
                NewTemplate.FromString(Text)
                mCount += 1
                ReDim Preserve mItems(0 To mCount - 1)
                mItems(mCount - 1) = NewTemplate
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every template with this exact, case-sensitive name, whatever its location.
    ''' Non-matching items are copied in order into TempItems, and TempItems is then copied back
    ''' over mItems. Example: names A, B, A with Name "A" give TempItems [B] and mCount 1. When
    ''' nothing matches, the array is left untouched.
    ''' </summary>
    Public Sub Remove(ByVal Name As String)
        Dim idx As Integer
        Dim ItemIndex As Integer = -1
        Dim TempItems() As Template = Nothing
        Dim TheTemplate As Template = Nothing

        For idx = 0 To mCount - 1
            If mItems(idx).TemplateName = Name Then
                TheTemplate = mItems(idx)
            Else
                ItemIndex += 1
                ReDim Preserve TempItems(0 To ItemIndex)
                TempItems(ItemIndex) = mItems(idx)
            End If
        Next

        If Not IsNothing(TheTemplate) Then
            ' When every item matched, TempItems has upper bound -1, so the copy loop does not
            ' run, mCount becomes 0 and the ReDim leaves an empty array.
            If IsNothing(TempItems) Then TempItems = New Template() {}
            ' Put the objects with the matching name back into the main collection but exclude the removed item
            For idx = 0 To TempItems.GetUpperBound(0)
                mItems(idx) = TempItems(idx)
            Next
            mCount = TempItems.GetUpperBound(0) + 1
            ReDim Preserve mItems(0 To mCount - 1)
            TheTemplate = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Returns the first exact, case-sensitive name match and ignores location, consistent with the
    ''' name lookup in Item.
    ''' </summary>
    Public Function TemplateIndexGivenName(ByVal TemplateName As String) As Integer
        ' Returns -1 if not found
        For i As Integer = 0 To mCount - 1
            If mItems(i).TemplateName = TemplateName Then
                Return i
            End If
        Next
        Return -1
    End Function


    ''' <summary>
    ''' One template: metadata, a TemplateFields list, and the index of a default field. Its three
    ''' text writers and FromString use the Name=value format of the template property level.
    ''' </summary>
    Public Class Template
        Public TemplateName As String = "<Not Named>"
        Public Creator As String = ""
        Public Editor As String = ""
        Private mCreated As String = ""
        Private mEdited As String = ""
        Public Notes As String = ""
        Public Location As TemplateLocations = TemplateLocations.GlobalDB  ' used to be "IsLocal"
        Public Fields As New TemplateFields
        ''' <summary>
        ''' Clear sets this to 0, not -1, so a template parsed from text with no "DefaultField="
        ''' entry ends up with 0.
        ''' </summary>
        Public DefaultField As Integer = -1         ' if == -1 then there is none.

        ''' <summary>
        ''' A numeric key is checked against the field count. Any other key goes through this
        ''' class's IndexOf, which strips a " (default)" suffix and matches case-sensitively. The
        ''' index found is then passed to Fields.Item as a number.
        ''' </summary>
        Private Function GetFieldIndex(ByVal Index As Object) As Integer
            Dim idx As Integer = -1
            If IsNumeric(Index) Then
                ' Assume it is an index into the fields
                Dim n As Integer = CInt(Index)
                If n >= 0 And n < Me.Fields.Count Then
                    Return n
                End If
            Else
                ' Assume it is a field name
                Dim ix As Integer = Me.IndexOf(Index)
                Return ix
            End If

            Return idx
        End Function

        Default Public Property Field(ByVal Index As Object) As TemplateField
            Get
                Dim fldIndex As Integer = GetFieldIndex(Index)
                If fldIndex <> -1 Then
                    Return Me.Fields.Item(fldIndex)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As TemplateField)
                Dim fldIndex As Integer = GetFieldIndex(Index)
                If fldIndex <> -1 Then
                    Me.Fields.Item(fldIndex) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The suffix is cut only when it appears after at least one character. Example: "Plan
        ''' (default)" becomes "Plan". The comparison is case-sensitive, unlike
        ''' TemplateFields.IndexOf.
        ''' </summary>
        Public Function IndexOf(ByVal FieldName As String) As Integer
            ' Returns the index if found otherwise -1
            ' This code is needed because the name may come to us incorrectly as (default) (not sure why though)
            Dim i As Integer = FieldName.IndexOf(" (default)")
            If i > 0 Then FieldName = FieldName.Substring(0, i)
            For j As Integer = 0 To Me.Fields.Count - 1
                If Me.Fields.Item(j).Name = FieldName Then Return j
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Both stamps are taken at construction, so a template made this way carries timestamps
        ''' until Clear or FromString replaces them.
        ''' </summary>
        Public Sub New()
            ' Empty constructor
            mCreated = TimeStamp_Create()
            mEdited = TimeStamp_Create()
        End Sub

        Public Sub New(ByVal TemplateName As String, ByVal Fields As TemplateFields, ByVal Notes As String, _
                       ByVal Creator As String, ByVal Editor As String, ByVal Location As TemplateLocations, _
                       ByVal DefaultField As Integer)
            ' Used when creating a new template record
            Me.TemplateName = TemplateName
            ' Keeps the caller's TemplateFields object itself, so both sides share one list.
            Me.Fields = Fields
            Me.Notes = Notes
            Me.Creator = Creator
            Me.Editor = Editor
            mCreated = TimeStamp_Create()
            mEdited = TimeStamp_Create()
            Me.Location = Location
            Me.DefaultField = DefaultField
        End Sub

        ''' <summary>
        ''' Created and Edited are stored as the text given, through the properties, with no
        ''' stamping.
        ''' </summary>
        Public Sub New(ByVal TemplateName As String, ByVal Fields As TemplateFields, ByVal Notes As String, _
                       ByVal Creator As String, ByVal Editor As String, ByVal Created As String, ByVal Edited As String, ByVal Location As TemplateLocations, _
                       ByVal DefaultField As Integer)
            ' Used when creating a new template record from a SELECT query
            Me.TemplateName = TemplateName
            Me.Fields = Fields
            Me.Notes = Notes
            Me.Creator = Creator
            Me.Editor = Editor
            Me.Created = Created
            Me.Edited = Edited
            Me.Location = Location
            Me.DefaultField = DefaultField
        End Sub

        ''' <summary>
        ''' Builds the template entirely from its text form, after FromString's Clear.
        ''' </summary>
        Public Sub New(ByVal TemplateAsString As String)
            Me.FromString(TemplateAsString)
        End Sub

        ''' <summary>
        ''' Same layout as ToString, except that AllFields is passed down to the field list. When it
        ''' is True, each field also writes its editing flags, which FromString reads back only when
        ''' called with the same AllFields value.
        ''' </summary>
        Public Function ToStr(Optional ByVal AllFields As Boolean = False) As String
            Dim Txt As String = ""

            Txt &= "Name=" & TemplateName & TemplatePropertyDelimiter
            Txt &= "Creator=" & Creator & TemplatePropertyDelimiter
            Txt &= "Editor=" & Editor & TemplatePropertyDelimiter
            Txt &= "Created=" & mCreated & TemplatePropertyDelimiter
            Txt &= "Edited=" & mEdited & TemplatePropertyDelimiter
            Txt &= "Notes=" & Notes & TemplatePropertyDelimiter
            ' The field list contains field delimiters but never a template property delimiter, so
            ' the outer Split in FromString keeps it whole.
            Txt &= "Fields=" & Fields.ToStr(AllFields) & TemplatePropertyDelimiter
            Txt &= "Location=" & Location & TemplatePropertyDelimiter
            Txt &= "DefaultField=" & DefaultField

            Return Txt
        End Function

        ''' <summary>
        ''' Writes fields without their editing flags. DefaultField is last and has no trailing
        ''' delimiter.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Txt As String = ""

            Txt &= "Name=" & TemplateName & TemplatePropertyDelimiter
            Txt &= "Creator=" & Creator & TemplatePropertyDelimiter
            Txt &= "Editor=" & Editor & TemplatePropertyDelimiter
            Txt &= "Created=" & mCreated & TemplatePropertyDelimiter
            Txt &= "Edited=" & mEdited & TemplatePropertyDelimiter
            Txt &= "Notes=" & Notes & TemplatePropertyDelimiter
            Txt &= "Fields=" & Fields.ToString() & TemplatePropertyDelimiter
            Txt &= "Location=" & Location & TemplatePropertyDelimiter
            Txt &= "DefaultField=" & DefaultField

            Return Txt
        End Function

        ''' <summary>
        ''' Omits fields flagged Deleted and shifts DefaultField so it still points at the same
        ''' field in the shorter list.
        ''' </summary>
        Public Function ToStringWithNoDeletedFields() As String
            Dim Txt As String = ""

            Txt &= "Name=" & TemplateName & TemplatePropertyDelimiter
            Txt &= "Creator=" & Creator & TemplatePropertyDelimiter
            Txt &= "Editor=" & Editor & TemplatePropertyDelimiter
            Txt &= "Created=" & mCreated & TemplatePropertyDelimiter
            Txt &= "Edited=" & mEdited & TemplatePropertyDelimiter
            Txt &= "Notes=" & Notes & TemplatePropertyDelimiter
            Txt &= "Fields=" & Fields.ToStringWithNoDeletedFields() & TemplatePropertyDelimiter
            Txt &= "Location=" & Location & TemplatePropertyDelimiter
            ' The default field's index moves up by one for each deleted field left out above it.
            Dim NewDefaultField As Integer = DefaultField
            For i As Integer = 0 To DefaultField - 1
                If Fields.Item(i).Deleted Then NewDefaultField -= 1
            Next
            Txt &= "DefaultField=" & NewDefaultField

            Return Txt
        End Function

        ''' <summary>
        ''' Besides resetting values for reuse, this is the first step of FromString, so these are
        ''' the values left for any key missing from parsed text.
        ''' </summary>
        Public Sub Clear()
            ' Initializes the template object rather than destroying and re-creating it
            TemplateName = "<Not Named>"
            Creator = ""
            Editor = ""
            mCreated = ""
            mEdited = ""
            Notes = ""
            DefaultField = 0
            ' Empty text leaves the field list with a count of 0.
            Fields.FromString("")
            Location = TemplateLocations.GlobalDB
        End Sub

        ''' <summary>
        ''' Each piece is split at its first "=", so values may themselves contain "=". A piece with
        ''' no "=" or starting with "=" matches no key and is ignored, as are unknown keys. When a
        ''' key repeats, the later value wins.
        ''' </summary>
        Public Sub FromString(ByVal Text As String, Optional ByVal AllFields As Boolean = False)
            Dim PropVal As String
            Dim TemPieces() As String
            Dim TemDelimPos As Integer
            Dim TemProp() As String

            Clear()

            If Text <> "" Then
                TemPieces = Strings.Split(Text, TemplatePropertyDelimiter)
                For Each PropVal In TemPieces
                    TemDelimPos = PropVal.IndexOf("=")
                    TemProp = New String() {"", ""}
                    If TemDelimPos > 0 Then
                        ' An equals sign was found so split it at that location
                        TemProp(0) = PropVal.Substring(0, TemDelimPos)
                        TemProp(1) = PropVal.Substring(TemDelimPos + 1)
                    End If
                    If TemProp(0) = "Name" Then Me.TemplateName = TemProp(1)
                    If TemProp(0) = "Creator" Then Me.Creator = TemProp(1)
                    If TemProp(0) = "Editor" Then Me.Editor = TemProp(1)
                    If TemProp(0) = "Created" Then mCreated = TemProp(1)
                    If TemProp(0) = "Edited" Then mEdited = TemProp(1)
                    If TemProp(0) = "Notes" Then Me.Notes = TemProp(1)
                    ' Passing AllFields on lets text written by ToStr(True) keep its field editing
                    ' flags when read back.
                    If TemProp(0) = "Fields" Then Me.Fields.FromString(TemProp(1), AllFields)
                    ' CInt raises an exception when the Location or DefaultField text is not
                    ' numeric.
                    If TemProp(0) = "Location" Then Me.Location = CInt(TemProp(1))
                    If TemProp(0) = "DefaultField" Then Me.DefaultField = CInt(TemProp(1))
                Next PropVal
            End If
        End Sub

        ''' <summary>
        ''' Get and set pass the text through unchanged, with no format check.
        ''' </summary>
        Public Property Created() As String
            Get
                Return mCreated
            End Get
            Set(ByVal value As String)
                mCreated = value
            End Set
        End Property

        Public Property Edited() As String
            Get
                Return mEdited
            End Get
            Set(ByVal value As String)
                mEdited = value
            End Set
        End Property

        ' ADDED: 20061030
        Public Sub SetCreatedFromDate(ByVal TimeStamp As Date)
            ' The ".000" is copied literally, so milliseconds are always written as zeros.
            mCreated = Format(TimeStamp, "yyyy-MM-dd HH:mm:ss.000")
        End Sub

        Public Function GetCreatedAsDate() As Date
            ' Rebuilds date and time text from the stored stamp with the TimeStamp_ helpers and
            ' converts it with CDate, which parses according to the current culture.
            Dim TimeStampedText As String = TimeStamp_GetDateInVBFormat(mCreated) & " " & TimeStamp_GetTime(mCreated)
            Return CDate(TimeStampedText)
        End Function

        ''' <summary>
        ''' Uses the same text layout as SetCreatedFromDate, with literal zero milliseconds.
        ''' </summary>
        Public Sub SetEditedFromDate(ByVal TimeStamp As Date)
            mEdited = Format(TimeStamp, "yyyy-MM-dd HH:mm:ss.000")
        End Sub

        Public Function GetEditedAsDate() As Date
            ' Uses the same parsing path as GetCreatedAsDate, applied to the edited stamp.
            Dim TimeStampedText As String = TimeStamp_GetDateInVBFormat(mEdited) & " " & TimeStamp_GetTime(mEdited)
            Return CDate(TimeStampedText)
        End Function

        ''' <summary>
        ''' An out-of-range index does nothing, here and again inside Fields.Remove.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            If Index >= 0 And Index < Me.Fields.Count Then
                Me.Fields.Remove(Index)
            End If
        End Sub

        ''' <summary>
        ''' Removes every field with this exact, case-sensitive name, as TemplateFields.Remove(Name)
        ''' does.
        ''' </summary>
        Public Sub Remove(ByVal FieldName As String)
            Me.Fields.Remove(FieldName)
        End Sub

        Public Sub RemoveDeletedFields()
            ' Runs backwards because each Remove shifts the later fields down by one. Going
            ' forwards, with fields 0 and 1 both deleted, removing 0 would move the old 1 into
            ' slot 0, and the loop would then miss it.
            For i As Integer = Me.Fields.Count - 1 To 0 Step -1
                If Me.Fields.Item(i).Deleted Then
                    Me.Fields.Remove(i)
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' One field of a template: display settings written to text by ToString and ToStr, plus
    ''' editing flags that ToStr writes only when asked.
    ''' </summary>
    Public Class TemplateField
        ' Combined properties from the various "property" classes found in oTemplates code.
        Public Name As String = ""
        Public Title As String = ""
        Public TitleFont As String = ""
        Public TitleFontSize As FontSizes = FontSizes.DontAlter
        Public Bold As Boolean = True
        Public Italic As Boolean = False
        Public Underline As Boolean = False
        ''' <summary>
        ''' Declared Double, but FromString parses it with CSng, so a read-back value has single
        ''' precision.
        ''' </summary>
        Public SpaceBefore As Double = 0.1
        Public SpaceAfter As Double = 0.0
        Public ShowTitle As Boolean = True
        Public TextFollows As Boolean = True
        Public DefaultValue As String = "" ' what the body will default to if text is not specified
        Public AllowStyledText As Boolean = False ' allow user to style the body text on part note writing
        Public AllowEdit As Boolean = True ' do templates allow the users to edit the values on the forms
        Public BodyFont As String = ""
        Public BodyFontSize As FontSizes = FontSizes.DontAlter
        Public BodyIndent As Double = 0.0
        Public MultiLine As Boolean = False
        Public DisplayStyle As DisplayStyles = DisplayStyles.Normal
        Public LineAbove As Boolean = False
        Public LineBelow As Boolean = False
        Public PgBrkBefore As Boolean = False
        Public UpdateEdits As Boolean = False
        Public HideIfEmpty As Boolean = False
        Public ClearOnDup As Boolean = False ' clear body text if the paste template feature creates a non-unique field (2 header3 fields, for example)

        ' These members are used in TemplatesForm and have no equivalent in the SQL tables:
        Public Added As Boolean = False
        ''' <summary>
        ''' Read by ToStringWithNoDeletedFields and RemoveDeletedFields, and set by MarkAsDeleted
        ''' and UnMarkAsDeleted.
        ''' </summary>
        Public Deleted As Boolean = False
        Public Renamed As Boolean = False
        Public Enum DeleteActions ' ADDED: 20060130
            NotSet = 0
            Discard
            Keep
        End Enum
        Public DeletedAction As DeleteActions = DeleteActions.NotSet ' ADDED: 20060130
        Public AppendToFieldName As String = ""
        Public OriginalName As String = "" ' used when a field is renamed

        ' Constructors
        Sub New()
        End Sub


        ''' <summary>
        ''' Several keys differ from the member names: ShowFieldName is ShowTitle, AllowRTF is
        ''' AllowStyledText, Indent is BodyIndent and PageBreakBefore is PgBrkBefore. FromString
        ''' uses the same keys. Every entry, the last included, ends with the delimiter, so Split
        ''' yields a trailing empty piece, which FromString ignores because it has no "=".
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Txt As String = ""

            Txt &= "Name=" & Name & FieldPropertyDelimiter
            Txt &= "Title=" & Title & FieldPropertyDelimiter
            Txt &= "DefaultValue=" & DefaultValue & FieldPropertyDelimiter
            Txt &= "ShowFieldName=" & ShowTitle & FieldPropertyDelimiter
            Txt &= "TextFollows=" & TextFollows & FieldPropertyDelimiter
            Txt &= "AllowRTF=" & AllowStyledText & FieldPropertyDelimiter
            Txt &= "AllowEdit=" & AllowEdit & FieldPropertyDelimiter
            ' Numbers are written with the current culture's decimal separator, and CSng in
            ' FromString parses with the current culture as well.
            Txt &= "SpaceBefore=" & SpaceBefore & FieldPropertyDelimiter
            Txt &= "SpaceAfter=" & SpaceAfter & FieldPropertyDelimiter
            Txt &= "ClearOnDup=" & ClearOnDup & FieldPropertyDelimiter
            Txt &= "HideIfEmpty=" & HideIfEmpty & FieldPropertyDelimiter
            Txt &= "Bold=" & Bold & FieldPropertyDelimiter
            Txt &= "Italic=" & Italic & FieldPropertyDelimiter
            Txt &= "Underline=" & Underline & FieldPropertyDelimiter
            Txt &= "TitleFont=" & TitleFont & FieldPropertyDelimiter
            Txt &= "TitleFontSize=" & TitleFontSize & FieldPropertyDelimiter
            Txt &= "BodyFont=" & BodyFont & FieldPropertyDelimiter
            Txt &= "BodyFontSize=" & BodyFontSize & FieldPropertyDelimiter
            Txt &= "Indent=" & BodyIndent & FieldPropertyDelimiter
            Txt &= "LineAbove=" & LineAbove & FieldPropertyDelimiter
            Txt &= "LineBelow=" & LineBelow & FieldPropertyDelimiter
            Txt &= "PageBreakBefore=" & PgBrkBefore & FieldPropertyDelimiter
            Txt &= "UpdateEdits=" & UpdateEdits & FieldPropertyDelimiter
            ' DisplayStyle and the font sizes are written as their numeric values.
            Txt &= "DisplayStyle=" & DisplayStyle & FieldPropertyDelimiter
            Txt &= "MultiLine=" & MultiLine & FieldPropertyDelimiter

            Return Txt
        End Function

        ''' <summary>
        ''' The first part matches ToString key for key. With AllFields set, the six editing flags
        ''' are added after it.
        ''' </summary>
        Public Function ToStr(Optional ByVal AllFields As Boolean = False) As String
            Dim Txt As String = ""

            Txt &= "Name=" & Name & FieldPropertyDelimiter
            Txt &= "Title=" & Title & FieldPropertyDelimiter ' ADDED: 20050625
            Txt &= "DefaultValue=" & DefaultValue & FieldPropertyDelimiter ' ADDED: 20050625
            Txt &= "ShowFieldName=" & ShowTitle & FieldPropertyDelimiter
            Txt &= "TextFollows=" & TextFollows & FieldPropertyDelimiter
            Txt &= "AllowRTF=" & AllowStyledText & FieldPropertyDelimiter
            Txt &= "AllowEdit=" & AllowEdit & FieldPropertyDelimiter
            Txt &= "SpaceBefore=" & SpaceBefore & FieldPropertyDelimiter
            Txt &= "SpaceAfter=" & SpaceAfter & FieldPropertyDelimiter
            Txt &= "ClearOnDup=" & ClearOnDup & FieldPropertyDelimiter
            Txt &= "HideIfEmpty=" & HideIfEmpty & FieldPropertyDelimiter
            Txt &= "Bold=" & Bold & FieldPropertyDelimiter
            Txt &= "Italic=" & Italic & FieldPropertyDelimiter
            Txt &= "Underline=" & Underline & FieldPropertyDelimiter
            Txt &= "TitleFont=" & TitleFont & FieldPropertyDelimiter
            Txt &= "TitleFontSize=" & TitleFontSize & FieldPropertyDelimiter
            Txt &= "BodyFont=" & BodyFont & FieldPropertyDelimiter
            Txt &= "BodyFontSize=" & BodyFontSize & FieldPropertyDelimiter
            Txt &= "Indent=" & BodyIndent & FieldPropertyDelimiter
            Txt &= "LineAbove=" & LineAbove & FieldPropertyDelimiter
            Txt &= "LineBelow=" & LineBelow & FieldPropertyDelimiter
            Txt &= "PageBreakBefore=" & PgBrkBefore & FieldPropertyDelimiter
            Txt &= "UpdateEdits=" & UpdateEdits & FieldPropertyDelimiter
            Txt &= "DisplayStyle=" & DisplayStyle & FieldPropertyDelimiter
            Txt &= "MultiLine=" & MultiLine & FieldPropertyDelimiter

            If AllFields Then
                ' ADDED: Flags for items which may or may not be saved to the DB
                Txt &= "Deleted=" & Deleted & FieldPropertyDelimiter ' ADDED: 20061101
                Txt &= "Added=" & Added & FieldPropertyDelimiter ' ADDED: 20061101
                Txt &= "Renamed=" & Renamed & FieldPropertyDelimiter
                Txt &= "DeletedAction=" & DeletedAction & FieldPropertyDelimiter
                Txt &= "AppendToFieldName=" & AppendToFieldName & FieldPropertyDelimiter
                Txt &= "OriginalName=" & OriginalName & FieldPropertyDelimiter
            End If

            Return Txt
        End Function

        ''' <summary>
        ''' Restores the same values as the field initializers for the formatting settings, so a
        ''' field reused through FromString reads the same as a new one.
        ''' </summary>
        Public Sub Clear()
            Name = ""
            Title = ""
            TitleFont = ""
            TitleFontSize = FontSizes.DontAlter
            Bold = True
            Italic = False
            Underline = False
            ShowTitle = True
            TextFollows = True
            DefaultValue = ""
            AllowStyledText = False
            AllowEdit = True
            SpaceBefore = 0.1
            SpaceAfter = 0.0
            ClearOnDup = False
            HideIfEmpty = False
            BodyFont = ""
            BodyFontSize = FontSizes.DontAlter
            BodyIndent = 0.0
            LineAbove = False
            LineBelow = False
            PgBrkBefore = False
            UpdateEdits = False
            DisplayStyle = DisplayStyles.Normal
            MultiLine = False
            ' ADDED:
            Deleted = False
            DeletedAction = DeleteActions.NotSet
            AppendToFieldName = ""
            OriginalName = ""
            Renamed = False

        End Sub

        ''' <summary>
        ''' Boolean and enum members take the text directly by implicit conversion, so "True" and
        ''' "False" parse and a numeric string becomes an enum value, while unrecognized text raises
        ''' an InvalidCastException.
        ''' </summary>
        Public Sub FromString(ByVal Text As String, Optional ByVal AllFields As Boolean = False)
            ' Break the text into separate properties delimited with FieldPropertyDelimiter
            Dim TemPieces() As String
            Dim PropVal As String
            Dim TemDelimPos As Integer
            Dim TemProp() As String

            Clear()

            If Text <> "" Then
                TemPieces = Strings.Split(Text, FieldPropertyDelimiter)
                For Each PropVal In TemPieces
                    TemDelimPos = PropVal.IndexOf("=")
                    TemProp = New String() {"", ""}
                    If TemDelimPos > 0 Then
                        ' An equals sign was found so split it at that location
                        TemProp(0) = PropVal.Substring(0, TemDelimPos)
                        TemProp(1) = PropVal.Substring(TemDelimPos + 1)
                    End If
                    If TemProp(0) = "Name" Then Name = TemProp(1)
                    If TemProp(0) = "Title" Then Title = TemProp(1)
                    If TemProp(0) = "DefaultValue" Then DefaultValue = TemProp(1)
                    If TemProp(0) = "ShowFieldName" Then ShowTitle = TemProp(1)
                    If TemProp(0) = "TextFollows" Then TextFollows = TemProp(1)
                    If TemProp(0) = "AllowRTF" Then AllowStyledText = TemProp(1)
                    If TemProp(0) = "AllowEdit" Then AllowEdit = TemProp(1)
                    ' CSng parses with the current culture and is then widened back into the
                    ' Double field.
                    If TemProp(0) = "SpaceBefore" Then SpaceBefore = CSng(TemProp(1))
                    If TemProp(0) = "SpaceAfter" Then SpaceAfter = CSng(TemProp(1))
                    If TemProp(0) = "ClearOnDup" Then ClearOnDup = TemProp(1)
                    If TemProp(0) = "HideIfEmpty" Then HideIfEmpty = TemProp(1)
                    If TemProp(0) = "Bold" Then Bold = TemProp(1)
                    If TemProp(0) = "Italic" Then Italic = TemProp(1)
                    If TemProp(0) = "Underline" Then Underline = TemProp(1)
                    If TemProp(0) = "TitleFont" Then TitleFont = TemProp(1)
                    If TemProp(0) = "TitleFontSize" Then TitleFontSize = TemProp(1)
                    If TemProp(0) = "BodyFont" Then BodyFont = TemProp(1)
                    If TemProp(0) = "BodyFontSize" Then BodyFontSize = TemProp(1)
                    If TemProp(0) = "Indent" Then BodyIndent = CSng(TemProp(1))
                    If TemProp(0) = "LineAbove" Then LineAbove = TemProp(1)
                    If TemProp(0) = "LineBelow" Then LineBelow = TemProp(1)
                    If TemProp(0) = "PageBreakBefore" Then PgBrkBefore = TemProp(1)
                    If TemProp(0) = "UpdateEdits" Then UpdateEdits = TemProp(1)
                    If TemProp(0) = "DisplayStyle" Then DisplayStyle = TemProp(1)
                    If TemProp(0) = "MultiLine" Then MultiLine = TemProp(1)
                    ' Without AllFields, editing keys found in the text are ignored, and the flags
                    ' keep the values Clear gave them.
                    If AllFields Then
                        If TemProp(0) = "Deleted" Then Deleted = TemProp(1)
                        If TemProp(0) = "Added" Then Added = TemProp(1)
                        If TemProp(0) = "Renamed" Then Renamed = TemProp(1)
                        If TemProp(0) = "DeletedAction" Then DeletedAction = TemProp(1)
                        If TemProp(0) = "AppendToFieldName" Then AppendToFieldName = TemProp(1)
                        If TemProp(0) = "OriginalName" Then OriginalName = TemProp(1)
                    End If
                Next PropVal
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Count is a public field, and the array may hold more slots than Count, because Clear leaves
    ''' one empty slot while Count is 0. Only slots 0 to Count - 1 hold fields.
    ''' </summary>
    Public Class TemplateFields
        Public Count As Integer = 0
        Private mItems() As TemplateField

        ''' <summary>
        ''' Numeric keys are range-checked. Any other key is matched by name without regard to case.
        ''' </summary>
        Private Function GetIndex(ByVal Index As Object) As Integer
            ' Returns -1 if the name or index is not found or indexed item does not exist.
            If IsNumeric(Index) Then
                ' Assume it is an index into our list
                Dim i As Integer = CInt(Index)
                If i >= 0 And i < Me.Count Then
                    Return i
                End If
                Return -1
            Else
                ' Assume it is a template field name
                Return Me.IndexOf(Index)
            End If
        End Function


        ''' <summary>
        ''' Lower-cases both sides, so "Plan" and "PLAN" match, and the first match is returned.
        ''' Remove(Name), MarkAsDeleted and UnMarkAsDeleted compare names case-sensitively instead.
        ''' </summary>
        Public Function IndexOf(ByVal FieldName As String) As Integer
            ' Returns the item index number of the given field name if it exists, otherwise -1
            For i As Integer = 0 To Me.Count - 1
                If mItems(i).Name.ToLower = FieldName.ToLower Then Return i
            Next
            Return -1
        End Function


        ''' <summary>
        ''' Get returns Nothing for an unknown key. Set ignores an unknown key, so it can replace
        ''' fields but never add one.
        ''' </summary>
        Default Public Property Item(ByVal Index As Object) As TemplateField
            Get
                Dim i As Integer = GetIndex(Index)
                If i <> -1 Then
                    Return Me.mItems(i)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As TemplateField)
                Dim i As Integer = GetIndex(Index)
                If i <> -1 Then
                    Me.mItems(i) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Joins fields with FieldDelimiter and no trailing one, so FromString recovers the same
        ''' count.
        ''' </summary>
        Public Function ToStr(Optional ByVal AllFields As Boolean = False) As String
            Dim Txt As String = ""

            For i As Integer = 0 To Me.Count - 1
                If i = Me.Count - 1 Then
                    ' The last one does not need a spacer after it.
                    Txt &= Me.mItems(i).ToStr(AllFields)
                Else
                    Txt &= Me.mItems(i).ToStr(AllFields) & FieldDelimiter
                End If
            Next
            Return Txt
        End Function

        ''' <summary>
        ''' Same joining as ToStr, but each field is written without its editing flags.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim Txt As String = ""

            For i As Integer = 0 To Me.Count - 1
                If i = Me.Count - 1 Then
                    ' The last one does not need a spacer after it.
                    Txt &= Me.mItems(i).ToString()
                Else
                    Txt &= Me.mItems(i).ToString() & FieldDelimiter
                End If
            Next
            Return Txt
        End Function

        ''' <summary>
        ''' A first pass finds the last field not marked deleted, so the second pass can leave the
        ''' delimiter off that field alone. Example: a, b(deleted), c(deleted) gives LastIndex 0 and
        ''' output "a". If every field is deleted, nothing is written and the result is "".
        ''' </summary>
        Public Function ToStringWithNoDeletedFields() As String
            Dim LastIndex As Integer
            Dim Txt As String = ""
            ' Find the index of the last undeleted field
            LastIndex = 0
            For i As Integer = 0 To Me.Count - 1
                If Not mItems(i).Deleted Then LastIndex = i
            Next
            For i As Integer = 0 To Me.Count - 1
                If Not mItems(i).Deleted Then
                    If i = LastIndex Then
                        ' The last undeleted one does not need a spacer after it.
                        Txt &= Me.mItems(i).ToString()
                    Else
                        Txt &= Me.mItems(i).ToString() & FieldDelimiter
                    End If
                End If
            Next
            Return Txt
        End Function

        ''' <summary>
        ''' Leaves one empty slot at index 0. With Count 0 nothing reads it, and the next Add grows
        ''' the array to one slot and overwrites it.
        ''' </summary>
        Public Sub Clear()
            Me.Count = 0
            ReDim mItems(0)
        End Sub

        ''' <summary>
        ''' The array is sized to the number of pieces. Empty text leaves the list empty, unlike
        ''' Templates.FromString, which still makes one template from empty text.
        ''' </summary>
        Public Sub FromString(ByVal Text As String, Optional ByVal AllFields As Boolean = False)
            ' Breaks apart the given text into separate fields
            Dim TemplateFields() As String

            Me.Clear()

            If Text <> "" Then
                TemplateFields = Strings.Split(Text, FieldDelimiter)
                ReDim mItems(0 To TemplateFields.GetUpperBound(0))
                Count = TemplateFields.GetUpperBound(0) + 1
                For i As Integer = 0 To TemplateFields.GetUpperBound(0)
                    mItems(i) = New TemplateField
                    mItems(i).FromString(TemplateFields(i), AllFields)
                Next
            End If
        End Sub

        ''' <summary>
        ''' No duplicate check is made, so the same name can be added twice. The name is also used
        ''' as the field's Title.
        ''' </summary>
        Public Function Add(ByVal Name As String) As TemplateField
            ' This function is used when editing a template
            Dim NewTemplateField As New TemplateField

            If Not IsNothing(NewTemplateField) Then
                NewTemplateField.Name = Name
                NewTemplateField.Title = Name
                Me.Count += 1
                ReDim Preserve mItems(0 To Me.Count - 1)
                mItems(Me.Count - 1) = NewTemplateField
            End If
            Return NewTemplateField
        End Function

        ''' <summary>
        ''' An out-of-range index does nothing. Example: with Count 3, removing index 1 copies items
        ''' 0 and 2 into TempItems and leaves Count at 2.
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim i As Integer
            Dim ItemIndex As Integer = -1
            Dim TempItems() As TemplateField = Nothing
            Dim TheTemplateField As TemplateField = Nothing

            If Index >= 0 And Index < Me.Count Then
                For i = 0 To Me.Count - 1
                    If i = Index Then
                        TheTemplateField = mItems(i)
                    Else
                        ' Copy all of the other items
                        ItemIndex += 1
                        ReDim Preserve TempItems(0 To ItemIndex)
                        TempItems(ItemIndex) = mItems(i)
                    End If
                Next

                If Not IsNothing(TheTemplateField) Then
                    ' When the only field is removed, TempItems is empty with upper bound -1, so
                    ' Count becomes 0 and the array ends up empty.
                    If IsNothing(TempItems) Then TempItems = New TemplateField() {}
                    ' Put the objects with the matching name back into the main collection but exclude the removed item
                    For i = 0 To TempItems.GetUpperBound(0)
                        mItems(i) = TempItems(i)
                    Next
                    Me.Count = TempItems.GetUpperBound(0) + 1
                    ReDim Preserve mItems(0 To Me.Count - 1)
                    TheTemplateField = Nothing
                End If
            End If
        End Sub

        ''' <summary>
        ''' Removes every field whose name matches exactly and case-sensitively, keeping the rest in
        ''' order. When nothing matches, the list is unchanged.
        ''' </summary>
        Public Sub Remove(ByVal Name As String)
            Dim i As Integer
            Dim ItemIndex As Integer = -1
            Dim TempItems() As TemplateField = Nothing
            Dim TheTemplateField As TemplateField = Nothing

            For i = 0 To Me.Count - 1
                If mItems(i).Name = Name Then
                    TheTemplateField = mItems(i)
                Else
                    ' Copy all of the other items
                    ItemIndex += 1
                    ReDim Preserve TempItems(0 To ItemIndex)
                    TempItems(ItemIndex) = mItems(i)
                End If
            Next

            If Not IsNothing(TheTemplateField) Then
                If IsNothing(TempItems) Then TempItems = New TemplateField() {}
                ' Put the objects with the matching name back into the main collection but exclude the removed item
                For i = 0 To TempItems.GetUpperBound(0)
                    mItems(i) = TempItems(i)
                Next
                Me.Count = TempItems.GetUpperBound(0) + 1
                ReDim Preserve mItems(0 To Me.Count - 1)
                TheTemplateField = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Flags only the first field with this exact, case-sensitive name and leaves it in the
        ''' list. Removal from the text output happens later through ToStringWithNoDeletedFields or
        ''' RemoveDeletedFields.
        ''' </summary>
        Public Sub MarkAsDeleted(ByVal Name As String)
            ' ADDED: 20061129
            For i As Integer = 0 To Me.Count - 1
                If mItems(i).Name = Name Then
                    mItems(i).Deleted = True
                    Exit For
                End If
            Next
        End Sub

        ' ADDED: 20061129
        Public Sub UnMarkAsDeleted(ByVal Name As String)
            ' In case user selects second field with same name when the other was deleted.
            For i As Integer = 0 To Me.Count - 1
                ' Like MarkAsDeleted, only the first field with this exact name is changed.
                If mItems(i).Name = Name Then
                    mItems(i).Deleted = False
                    Exit For
                End If
            Next
        End Sub
    End Class
End Class
