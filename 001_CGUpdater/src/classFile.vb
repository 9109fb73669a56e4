Option Explicit On
' File class
Friend Class classFile
	
	' Filename
	Private mvarFileName As String = ""
	''' <summary>
	''' Reading this rewrites the stored name: a name that is not a full path gets the startup folder
	''' prefixed, and later reads keep the result because it is then a full path.
	''' </summary>
	Public Property FileName() As String
		Get
			
            ' If we have no drive in the filename, make it relative to EXE folder
            If InStr(mvarFileName, ":\") = 0 AndAlso Not IO.Path.IsPathRooted(mvarFileName) Then mvarFileName = Application.StartupPath & "\" & mvarFileName
			FileName = mvarFileName
			
		End Get
		Set(ByVal Value As String)
			mvarFileName = Value
		End Set
	End Property
	
	' URI to file on server
	Private mvarURI As String = ""
	Public Property URI() As String
		Get
			
			URI = mvarURI
			
		End Get
		Set(ByVal Value As String)
			mvarURI = Value
		End Set
	End Property
	
	' MD5 file checksum
	Private mvarMD5 As String = ""
    Public Property MD5() As String
        Get

            MD5 = mvarMD5

        End Get
        Set(ByVal Value As String)
            mvarMD5 = Value
        End Set
    End Property


	Private mvarProgress As Integer
	Public Property Progress() As Integer
		Get
			
			Progress = mvarProgress
			
		End Get
		Set(ByVal Value As Integer)
			mvarProgress = Value
		End Set
	End Property
	
    ''' <summary>
    ''' Download target sits beside the real file, e.g. "x.dll" gives "&lt;startup
    ''' folder&gt;\x.dll.new".
    ''' </summary>
    Public ReadOnly Property NewFileName() As String
        Get

            NewFileName = FileName & ".new"

        End Get
    End Property
End Class
