' Holds the classFile entries for the update and reports progress over them. Files go in through
' either Add overload, and Item and Remove check the index first. CompletedFileCount and
' TotalProgress both loop over every entry and read its Progress value.
Option Strict On
Option Explicit On
Friend Class collectionFiles
	Inherits System.Collections.CollectionBase
	
	Friend Sub Add(ByVal aFile As classFile)
        MyBase.List.Add(aFile)
    End Sub

    ''' <summary>
    ''' Builds a classFile from the three strings and passes it to the other Add. MD5 stays empty
    ''' when the caller leaves it out.
    ''' </summary>
    Friend Sub Add(ByVal FileName As String, ByVal URI As String, Optional ByVal MD5 As String = "")

        Dim aFile As classFile

        aFile = New classFile
        With aFile
            .FileName = FileName
            .URI = URI
            .MD5 = MD5
        End With

        ' Call Add (with file class) to add to collection
        Call Add(aFile)
        aFile = Nothing

    End Sub
	
	Friend Sub Remove(ByVal index As Integer)
		' An index outside 0 to Count-1 is ignored, so nothing is removed and no error is raised.
		If index >= 0 And index < Count Then
            MyBase.List.RemoveAt(index)
		End If
	End Sub
	
	''' <summary>
	''' An out-of-range index returns Nothing instead of throwing.
	''' </summary>
	Default ReadOnly Property Item(ByVal index As Integer) As classFile
        Get

            ' Return file from collection
            If index >= 0 And index < Me.Count Then
                Return DirectCast(MyBase.List.Item(index), classFile)
            Else
                Return Nothing
            End If

        End Get
    End Property
	
	Friend ReadOnly Property CompletedFileCount() As Integer
		Get
			
			' Tells how many files have been completed (for overall progress meter)
			Dim lngCompleted As Integer
			Dim i As Integer
			
			For i = 0 To Count - 1
				' Only a Progress of exactly 100 counts as finished.
				If Me.Item(i).Progress = 100 Then
					lngCompleted = lngCompleted + 1
				End If
			Next 
			
			Return lngCompleted
			
		End Get
	End Property
	
	Friend ReadOnly Property TotalProgress() As Integer
		Get
			
			Dim lngTotal As Integer
			Dim i As Integer
			
			For i = 0 To Count - 1
				' Adds up the per-file percents rather than averaging them, so two files at 100
				' and 50 give 150.
				lngTotal = lngTotal + Item(i).Progress
			Next 
			
			Return lngTotal
			
		End Get
	End Property
End Class
