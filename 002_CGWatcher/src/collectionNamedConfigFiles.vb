''' <summary>
''' Config files known by a name, so arguments may say "--config LTC" (or "-c LTC") instead of the
''' path (see Config.InsertConfigFileIntoArguments). They are listed in configfiles.ini beside this
''' program, one name=path line each in a [ConfigFiles] section:
'''     [ConfigFiles]
'''     LTC=C:\Miners\ltc.conf
''' Names are matched without regard to case.
''' </summary>
Friend Class collectionNamedConfigFiles

    Private mvarFiles As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Friend ReadOnly Property FilePath As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "configfiles.ini")
        End Get
    End Property

    ''' <summary>
    ''' Reads the list again; a missing file leaves it empty.
    ''' </summary>
    Friend Sub Load()
        mvarFiles.Clear()
        If Not IO.File.Exists(FilePath) Then Exit Sub

        Try
            Dim parser As New IniParser.FileIniDataParser()
            Dim data As IniParser.Model.IniData = parser.ReadFile(FilePath, System.Text.Encoding.UTF8)
            If data.Sections.ContainsSection("ConfigFiles") Then
                For Each key As IniParser.Model.KeyData In data.Sections("ConfigFiles")
                    If key.KeyName <> "" AndAlso key.Value <> "" Then mvarFiles(key.KeyName) = key.Value
                Next
            End If
            Log("[D] " & mvarFiles.Count & " named config file(s) loaded from '" & FilePath & "'.")
        Catch ex As Exception
            Log("[D] NamedConfigFiles.Load '" & FilePath & "' exception: " & GetExceptionText(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Path of the config file with this name, or "" when the name is not listed.
    ''' </summary>
    Friend Function PathByName(ByVal Name As String) As String
        If Name Is Nothing OrElse Not mvarFiles.ContainsKey(Name) Then Return ""
        Return mvarFiles(Name)
    End Function

End Class
