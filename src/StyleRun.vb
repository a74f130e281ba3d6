''' <summary>
''' Holds formatted text as a run of segments. Each Segment carries a text fragment, its bold,
''' italic, underline, strikeout, superscript and subscript flags, and a Words array that splits the
''' fragment into words and single delimiter characters. Words is rebuilt only when text is set
''' through a constructor or ChangeText, so assigning the Text field directly leaves Words out of
''' date. StyleRun keeps the segments in order in a VB Collection, creates new ones through its Add
''' overloads, and joins their text back into one string.
''' </summary>
Public Class Segment
    Public Text As String = ""
    Public Words() As String
    Public Bold As Boolean = False
    Public Italic As Boolean = False
    Public Underline As Boolean = False
    Public Strikeout As Boolean = False
    Public Superscript As Boolean = False
    Public Subscript As Boolean = False

    Public Sub New(ByVal Text As String, _
            ByVal Bold As Boolean, _
            ByVal Italic As Boolean, _
            ByVal Underline As Boolean, _
            ByVal Strikeout As Boolean, _
            ByVal Superscript As Boolean, _
            ByVal Subscript As Boolean)
        Me.Text = Text
        Me.Bold = Bold
        Me.Italic = Italic
        Me.Underline = Underline
        Me.Strikeout = Strikeout
        Me.Superscript = Superscript
        Me.Subscript = Subscript

        SplitTextIntoWords()
    End Sub

    Public Sub New(ByVal Text As String, _
            ByVal Bold As Boolean, _
            ByVal Italic As Boolean, _
            ByVal Underline As Boolean)
        Me.New(Text, Bold, Italic, Underline, False, False, False)
    End Sub

    Public Sub New(ByVal Text As String)
        Me.New(Text, False, False, False, False, False, False)
    End Sub

    Public Sub ChangeText(ByVal NewText As String)
        Text = NewText
        SplitTextIntoWords()
    End Sub

    ''' <summary>
    ''' Converts CRLF and lone LF to CR, then cuts the text at each space, CR or tab, storing every
    ''' delimiter as its own one-character entry between the words. For example, "ab  c" gives "ab",
    ''' " ", " ", "c", and "a" CRLF "b" gives "a", CR, "b".
    ''' </summary>
    Private Sub SplitTextIntoWords()
        Dim mEnd As Integer = -1
        Dim mPos As Integer
        Dim sDelimiters() As Char = {" "c, vbCr, vbTab}
        Dim sTemp As String = Text

        ' Words starts as one empty entry and mEnd starts at -1, so the first token overwrites
        ' Words(0), and empty text leaves Words as a single empty string.
        ReDim Words(0)
        Words(0) = ""

        sTemp = sTemp.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)

        mPos = sTemp.IndexOfAny(sDelimiters)
        While mPos >= 0
            ' A delimiter at the front becomes a token by itself, as happens with runs of spaces
            ' or a leading tab.
            If mPos = 0 Then
                mEnd += 1
                ReDim Preserve Words(mEnd)
                Words(mEnd) = sTemp.Substring(mPos, 1)
                sTemp = sTemp.Substring(1)
                mPos = sTemp.IndexOfAny(sDelimiters)
            Else
                mEnd += 1
                ReDim Preserve Words(mEnd)
                Words(mEnd) = sTemp.Substring(0, mPos)

                mEnd += 1
                ReDim Preserve Words(mEnd)
                Words(mEnd) = sTemp.Substring(mPos, 1)
                sTemp = sTemp.Substring(mPos + 1)
                mPos = sTemp.IndexOfAny(sDelimiters)
            End If
        End While
        ' Whatever follows the last delimiter is the final word; if the text ends with a
        ' delimiter, nothing is added here.
        If sTemp.Length > 0 Then
            mEnd += 1
            ReDim Preserve Words(mEnd)
            Words(mEnd) = sTemp
        End If
    End Sub
End Class
Public Class StyleRun
    ''' <summary>
    ''' A VB Collection is 1-based, so Item takes indexes from 1 to Count, the same range the loop
    ''' in Text uses.
    ''' </summary>
    Private mCollection As New Collection

    Public Function Count() As Integer
        Count = mCollection.Count
    End Function

    Public Sub Clear()
        mCollection.Clear()
    End Sub
    Default Public ReadOnly Property Item(ByVal Index As Integer) As Segment
        Get
            Item = mCollection.Item(Index)
        End Get
    End Property
    Public Function Add(ByVal st As Segment) As Segment
        ' A Nothing segment is not stored but is still returned to the caller.
        If Not IsNothing(st) Then mCollection.Add(st)
        Add = st
    End Function

    Public Function Add(ByVal Text As String, _
            ByVal Bold As Boolean, ByVal Italic As Boolean, ByVal Underline As Boolean, _
            ByVal Strikeout As Boolean, ByVal Superscript As Boolean, ByVal Subscript As Boolean) As Segment
        Dim st As Segment = New Segment(Text, Bold, Italic, Underline, Strikeout, Superscript, Subscript)
        If Not IsNothing(st) Then mCollection.Add(st)
        Add = st
    End Function
    Public Function Add(ByVal Text As String, _
            ByVal Bold As Boolean, ByVal Italic As Boolean, ByVal Underline As Boolean) As Segment
        Dim st As Segment = New Segment(Text, Bold, Italic, Underline)
        If Not IsNothing(st) Then mCollection.Add(st)
        Add = st
    End Function

    Public Function Add(ByVal Text As String) As Segment
        Dim st As Segment = New Segment(Text)
        If Not IsNothing(st) Then mCollection.Add(st)
        Add = st
    End Function

    Public Function Text() As String
        Dim mText As String = ""

        For mloop As Integer = 1 To mCollection.Count
            ' Concatenates the segments' text in the order they were added, giving the run's full
            ' plain text.
            mText += CType(mCollection.Item(mloop), Segment).Text
        Next mloop
        Text = mText
    End Function
End Class
