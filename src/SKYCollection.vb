''' <summary>
''' Keeps an ordered list of objects, each with an optional string key, in an array that grows or
''' shrinks by one slot on every add or remove. Items are found by position, by key (first match),
''' or by reference identity of the stored object. Add appends an item, or inserts it before or
''' after an existing one, and raises ItemAdded. Remove rebuilds the array without the slot and
''' raises BeforeItemRemoved and then AfterItemRemoved. mCount, not the array length, says how many
''' slots are live, because an empty collection still holds a one-slot array.
''' </summary>
Public Class SKYCollection

    ''' <summary>
    ''' Only slots 0 to mCount-1 are valid; after Clear, or after removing the last item, this is a
    ''' one-element array holding Nothing.
    ''' </summary>
    Private mItems() As SKYCollectionObject

    Public mCount As Integer = 0

    Public Event ItemAdded(ByVal sender As Object, ByVal e As SKYCollectionEventArgs)
    Public Event BeforeItemRemoved(ByVal sender As Object, ByVal e As SKYCollectionEventArgs)
    Public Event AfterItemRemoved(ByVal sender As Object, ByVal e As SKYCollectionEventArgs)

#Region "Properties"

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCount
        End Get
    End Property

    ''' <summary>
    ''' Matches by reference (Is), not by equality, and returns the first position found or -1, so
    ''' two separate but equal objects don't match.
    ''' </summary>
    Default ReadOnly Property IndexOf(ByVal ItemObject As Object) As Integer
        Get
            Dim Index As Integer
            For Index = 0 To mCount - 1
                If mItems(Index).Item Is ItemObject Then
                    IndexOf = Index
                    Exit Property
                End If
            Next
            IndexOf = -1
        End Get
    End Property

    ''' <summary>
    ''' An empty key never matches, so empty-keyed items can't be found this way; otherwise the
    ''' first item with an equal key wins.
    ''' </summary>
    Default ReadOnly Property IndexOf(ByVal Key As String) As Integer
        Get
            If Key <> "" Then
                Dim Index As Integer
                For Index = 0 To mCount - 1
                    If mItems(Index).Key = Key Then
                        IndexOf = Index
                        Exit Property
                    End If
                Next
            End If
            IndexOf = -1
        End Get
    End Property

    Public Property Items(ByVal Index As Integer) As Object
        Get
            If mCount > 0 AndAlso Index >= 0 AndAlso Index < mCount Then
                Items = mItems(Index).Item
            Else
                Items = Nothing
            End If
        End Get
        Set(ByVal value As Object)
            ' Out-of-range indexes are silently ignored, just as the getter returns Nothing for
            ' them; the item's key is left unchanged.
            If mCount > 0 AndAlso Index >= 0 AndAlso Index < mCount Then
                mItems(Index).Item = Nothing
                mItems(Index).Item = value
            End If
        End Set
    End Property

    Public ReadOnly Property Items(ByVal Key As String) As Object
        Get
            If Key <> "" Then
                Dim Index As Integer
                For Index = 0 To mCount - 1
                    If mItems(Index).Key = Key Then
                        Items = mItems(Index).Item
                        Exit Property
                    End If
                Next
            End If
            Items = Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    Public Sub Add(ByVal NewItem As Object, Optional ByVal Key As String = "", Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing)
        Dim DoIt As Boolean = True
        Dim I As Integer
        Dim V As Integer
        Dim AfterIndex As Integer = -1
        Dim BeforeIndex As Integer = -1
        Dim TargetIndex As Integer = -1
        Dim Item As SKYCollectionObject
        Item = Nothing
        ' A non-empty key that is already in use cancels the add without raising any event; empty
        ' keys may repeat.
        If Key <> "" Then
            For I = 0 To Count - 1
                If mItems(I).Key = Key Then
                    DoIt = False
                    Exit For
                End If
            Next
        End If
        ' Before wins when both are given. Because both parameters are typed Object, the lookup
        ' matches by reference, and if that item isn't in the collection nothing is added.
        If Not IsNothing(Before) Then
            BeforeIndex = IndexOf(Before)
            TargetIndex = BeforeIndex
            If TargetIndex < 0 Then DoIt = False
        ElseIf Not IsNothing(After) Then
            AfterIndex = IndexOf(After)
            ' Inserting after the item at position 2 targets slot 3.
            TargetIndex = AfterIndex + 1
            If AfterIndex < 0 Then DoIt = False
        End If
        If DoIt = True Then
            Item = New SKYCollectionObject
            If Not IsNothing(Item) Then
                mCount += 1
                ' The array grows first so that the shift loop below has the extra slot to move
                ' into.
                ReDim Preserve mItems(mCount - 1)
                Item.Item = NewItem
                Item.Index = mCount - 1
                Item.Key = Key
                If TargetIndex = -1 Then
                    mItems(mCount - 1) = Item
                    RaiseEvent ItemAdded(Me, New SKYCollectionEventArgs(Item.Item, mCount - 1, Key))
                Else
                    ' Shifts from the end downward so that no entry is overwritten before it has
                    ' moved. For example, with five slots after growth and TargetIndex 1, slots 3,
                    ' 2 and 1 move into 4, 3 and 2, freeing slot 1.
                    For V = Count - 1 To TargetIndex + 1 Step -1
                        mItems(V) = mItems(V - 1)
                    Next
                    mItems(TargetIndex) = Item
                    ' Inserted items report Index -1 along with the neighbour positions, while
                    ' appended items report their real index.
                    RaiseEvent ItemAdded(Me, New SKYCollectionEventArgs(Item.Item, -1, Key, AfterIndex, BeforeIndex))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Raises no removal events.
    ''' </summary>
    Public Sub Clear()
        Dim Index As Integer
        For Index = 0 To Count - 1
            mItems(Index).Item = Nothing
            mItems(Index).Dispose()
        Next
        ReDim mItems(0)
        mCount = 0
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        Dim RemoveIndex As Integer = -1
        Dim Item As SKYCollectionObject = Nothing

        If Count > 0 AndAlso Index >= 0 AndAlso Index < Count Then
            RemoveIndex = Index
            Item = mItems(Index)
            Item.Index = RemoveIndex
        Else
            RemoveIndex = -1
            Item = Nothing
        End If

        If RemoveIndex <> -1 Then
            Dim TempI As Integer
            Dim TempJ As Integer
            Dim TempTempI As Integer
            ' Using Count-2 as the upper bound gives Count-1 slots; with a single item this is an
            ' empty array.
            Dim TempItem() As SKYCollectionObject = New SKYCollectionObject((Count - 2)) _
                {}
            For TempJ = 0 To RemoveIndex - 1
                TempItem(TempJ) = mItems(TempJ)
            Next

            For TempI = RemoveIndex + 1 To Count - 1
                TempItem(TempI - 1) = mItems(TempI)
            Next

            ' Count drops before BeforeItemRemoved fires, so its handlers see the new Count while
            ' mItems still holds the old layout.
            mCount -= 1

            RaiseEvent BeforeItemRemoved(Me, New SKYCollectionEventArgs(Item.Item, Item.Index, Item.Key))

            If Count = 0 Then
                ReDim mItems(0)
            Else
                ReDim mItems((Count - 1))
                For TempTempI = 0 To Count - 1
                    mItems(TempTempI) = TempItem(TempTempI)
                Next
            End If

            RaiseEvent AfterItemRemoved(Me, New SKYCollectionEventArgs(Item.Item, Item.Index, Item.Key))

            ' Dispose only clears the holder; event handlers already hold the removed object
            ' through their arguments.
            Item.Dispose()
            Item = Nothing
        End If

    End Sub

    Public Sub Remove(ByVal Key As String)
        Dim Index As Integer

        Index = IndexOf(Key)

        ' An unknown or empty key does nothing.
        If Index <> -1 Then Remove(Index)
    End Sub

    Public Sub ChangeKey(ByVal Index As Integer, ByVal NewKey As String, ByVal IgnoreDuplicateKey As Boolean)
        Dim Item As Integer

        If Me.Count > 0 AndAlso Index >= 0 AndAlso Index < Me.Count Then
            ' Any existing match aborts, including the item's own current key, so reassigning the
            ' same key is a silent no-op unless IgnoreDuplicateKey is True.
            If IgnoreDuplicateKey = False Then
                For Item = 0 To Me.Count - 1
                    If mItems(Item).Key = NewKey Then Exit Sub
                Next Item
            End If

            mItems(Index).Key = NewKey
        End If
    End Sub

#End Region

#Region "Classes"

    Public Class SKYCollectionEventArgs
        Public Item As Object = Nothing
        Public Key As String = ""
        ''' <summary>
        ''' A value of -1 marks anything the raising call didn't supply.
        ''' </summary>
        Public Index As Integer = -1
        Public AfterIndex As Integer = -1
        Public BeforeIndex As Integer = -1

        Public Sub New(ByVal Item As Object, ByVal Index As Integer, ByVal Key As String)
            Me.Item = Item
            Me.Index = Index
            Me.Key = Key
        End Sub

        Public Sub New(ByVal Item As Object, ByVal Index As Integer, ByVal Key As String, ByVal AfterIndex As Integer, ByVal BeforeIndex As Integer)
            Me.Item = Item
            Me.Index = Index
            Me.AfterIndex = AfterIndex
            Me.BeforeIndex = BeforeIndex
            Me.Key = Key
        End Sub


    End Class
    Private Class SKYCollectionObject
        Public Item As Object
        ''' <summary>
        ''' Set to the last slot on add and refreshed only when the item is removed, so it may not
        ''' match the item's current position.
        ''' </summary>
        Public Index As Integer
        Public Key As String

        Public Sub Dispose()
            Me.Item = Nothing
        End Sub
    End Class

#End Region

End Class
