''' <summary>
''' Keeps a back and forward navigation list of article IDs for frmMain, with mIndex marking the
''' current entry and mCount the last valid one, both -1 when empty. AddID records a newly shown
''' article and drops any forward entries. Back and Forward move the index and show the stored
''' article again, with IgnoreAdd raised so that showing it is not recorded a second time. Each
''' method also enables or disables the toolbar and menu back and forward items to match the
''' position.
''' </summary>
Public Class History
	Private mHistory() As Integer = Nothing
	Private mCount As Integer = -1
    Private mIndex As Integer = -1
    Public IgnoreAdd As Boolean = False
	
	Public Sub AddID(ByVal ID As Integer)
        If IgnoreAdd Then Exit Sub
		
		With frmMain
			If .fDB.ArticleExists(ID) = False Then
				Exit Sub
			End If
			
			' When the user has gone back, a new entry replaces all forward entries: with IDs 5,
			' 7, 9, mIndex 0 and mCount 2, adding 11 gives mIndex 1, mCount 1 and the list 5, 11.
			If mIndex < mCount Then
				mIndex = mIndex + 1
				mCount = mIndex
			Else
				mCount = mCount + 1
				mIndex = mCount
			End If
			ReDim Preserve mHistory(mIndex)
			mHistory(mIndex) = ID
			'if duplicate entry, backtrack history
			If mIndex > 0 Then
				If mHistory(mIndex) = mHistory(mIndex - 1) Then
					mIndex = mIndex - 1
					mCount = mCount - 1
				End If
			End If
			If mCount > 0 Then
				.tbBack.Enabled = True
				.miBack.Enabled = True
			End If
			.tbForward.Enabled = False
			.miForward.Enabled = False

		End With

	End Sub


	Public Sub Back()
		With frmMain
			If mIndex > 0 Then
				mIndex = mIndex - 1
				.tbForward.Enabled = True
				.miForward.Enabled = True
				If mIndex <= 0 Then
					.tbBack.Enabled = False
					.miBack.Enabled = False
				End If
				' While this flag is raised, any AddID call made while the item is shown returns
				' without recording it.
				IgnoreAdd = True
				If .fDB.ArticleExists(mHistory(mIndex)) = True Then
					.ShowItemGivenID((mHistory(mIndex)), False)
				End If
				IgnoreAdd = False
			Else
				.tbBack.Enabled = False
				.miBack.Enabled = False
			End If
		End With

	End Sub

	Public Sub Forward()

		With frmMain
			If mIndex < mCount Then
				mIndex = mIndex + 1
				.tbBack.Enabled = True
				.miBack.Enabled = True
				If mIndex >= mCount Then
					.tbForward.Enabled = False
				End If
				If mIndex >= mCount Then
					.miForward.Enabled = False
				End If
                IgnoreAdd = True
                If .fDB.ArticleExists(mHistory(mIndex)) = True Then
                    .ShowItemGivenID((mHistory(mIndex)), False)
                End If
                IgnoreAdd = False
            Else
                .tbForward.Enabled = False
                .miForward.Enabled = False
                IgnoreAdd = True
                If .fDB.ArticleExists(mHistory(mIndex)) = True Then
                    .ShowItemGivenID((mHistory(mIndex)), False)
                End If
                IgnoreAdd = False
            End If

		End With

	End Sub

	Public Sub Clear()
		mCount = -1
		mIndex = -1

		' Leaves one unused slot; with mCount at -1 the history is empty.
		ReDim mHistory(0)

		With frmMain
			.tbBack.Enabled = False
			.tbForward.Enabled = False
			.miBack.Enabled = False
			.miForward.Enabled = False
		End With


	End Sub
End Class
