''' <summary>
''' The profile manager: the profiles on the left, the selected one's name, miner path, arguments
''' and config file on the right. Save writes the fields into the profile, Add and Delete change
''' the list; every change is written to profiles.dat at once through Profiles.
''' </summary>
Friend Class frmProfile

    ''' <summary>
    ''' -1 stands for no profile. An ID that is not in the list makes SelectProfile clear the fields
    ''' and disable Save and Delete.
    ''' </summary>
    Private mvarCurrentProfileID As Integer = -1
    ''' <summary>
    ''' Profile ID of each list line, in list order.
    ''' </summary>
    Private listedProfileIDs As New List(Of Integer)
    ''' <summary>
    ''' Set while the list is rebuilt so lstProfiles_SelectedIndexChanged ignores the events raised
    ''' by Clear and Add, when the items and listedProfileIDs are not yet in step.
    ''' </summary>
    Private isReloading As Boolean = False

    ''' <summary>
    ''' The profile shown for editing; setting it selects that profile in the list.
    ''' </summary>
    Friend Property CurrentProfileID As Integer
        Get
            Return mvarCurrentProfileID
        End Get
        Set(value As Integer)
            ' The field is kept even when the ID is not listed. In that case SelectProfile only
            ' blanks the fields.
            mvarCurrentProfileID = value
            SelectProfile(value)
        End Set
    End Property

    ''' <summary>
    ''' Fills the list from Profiles again and shows CurrentProfileID (the active profile when that
    ''' ID no longer exists).
    ''' </summary>
    Friend Sub ReloadProfiles()
        ' The item list and listedProfileIDs are refilled together in the same order, so a list
        ' index is also an index into listedProfileIDs.
        isReloading = True
        lstProfiles.Items.Clear()
        listedProfileIDs.Clear()
        For i As Integer = 0 To Profiles.Count - 1
            lstProfiles.Items.Add(Profiles(i).Name)
            listedProfileIDs.Add(Profiles(i).ID)
        Next
        isReloading = False

        ' If the shown profile is gone, for example after a delete or with the initial -1, the
        ' active profile is shown instead. With no active profile the missing ID stays and the
        ' fields are cleared.
        If Not Profiles.IdExists(mvarCurrentProfileID) AndAlso Profiles.ActiveProfile IsNot Nothing Then
            mvarCurrentProfileID = Profiles.ActiveProfile.ID
        End If
        SelectProfile(mvarCurrentProfileID)
    End Sub

    Private Sub SelectProfile(ByVal id As Integer)
        Dim index As Integer = listedProfileIDs.IndexOf(id)
        If index >= 0 Then
            ' Setting SelectedIndex to the index already selected raises no SelectedIndexChanged,
            ' so the profile is also shown explicitly on the next line.
            lstProfiles.SelectedIndex = index
            ShowProfile(Profiles.ItemByID(id))
        Else
            ShowProfile(Nothing)
        End If
    End Sub

    Private Sub ShowProfile(ByVal profile As classProfile)
        If profile Is Nothing Then
            txtName.Text = ""
            txtMinerPath.Text = ""
            txtArguments.Text = ""
            txtConfigFile.Text = ""
        Else
            txtName.Text = profile.Name
            txtMinerPath.Text = profile.MinerPath
            txtArguments.Text = profile.Arguments
            txtConfigFile.Text = profile.ConfigFilePath
        End If
        cmdSave.Enabled = profile IsNot Nothing
        cmdDelete.Enabled = profile IsNot Nothing
    End Sub

    Private Sub lstProfiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstProfiles.SelectedIndexChanged
        ' The index is -1 when the selection is cleared, and there is no profile to show then.
        If isReloading OrElse lstProfiles.SelectedIndex < 0 Then Exit Sub
        mvarCurrentProfileID = listedProfileIDs(lstProfiles.SelectedIndex)
        ShowProfile(Profiles.ItemByID(mvarCurrentProfileID))
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim profile As classProfile = Profiles.ItemByID(mvarCurrentProfileID)
        ' The name is trimmed before both checks, so a name of only spaces counts as empty. The
        ' duplicate check also compares the trimmed name.
        Dim newName As String = txtName.Text.Trim

        If profile Is Nothing Then Exit Sub
        If newName = "" Then
            MsgBox("Enter a name for the profile.", MsgBoxStyle.Exclamation, "Profiles")
            txtName.Focus()
            Exit Sub
        End If
        Dim sameName As classProfile = Profiles.ItemByName(newName)
        ' A match on the profile's own ID is allowed, so saving without renaming is not reported
        ' as a duplicate.
        If sameName IsNot Nothing AndAlso sameName.ID <> profile.ID Then
            MsgBox("Another profile is already named """ & newName & """.", MsgBoxStyle.Exclamation, "Profiles")
            txtName.Focus()
            Exit Sub
        End If

        profile.Name = newName
        profile.MinerPath = txtMinerPath.Text.Trim
        ' Line breaks become spaces so the arguments form one line. For example "-o x" & vbCrLf &
        ' "-u y" becomes "-o x  -u y", with two spaces because CR and LF each give one.
        profile.Arguments = txtArguments.Text.Replace(vbCr, " ").Replace(vbLf, " ").Trim
        profile.ConfigFilePath = txtConfigFile.Text.Trim

        If Profiles.Save() Then
            Log("Profile """ & profile.Name & """ saved.")
            ' A missing miner file only warns, because the profile has already been saved. An
            ' empty path skips the check.
            If profile.MinerPath <> "" AndAlso Not IO.File.Exists(profile.MinerPath) Then
                MsgBox("The profile was saved, but its miner path does not exist.", MsgBoxStyle.Exclamation, "Profiles")
            End If
        Else
            MsgBox("Unable to save the profiles to '" & Profiles.DataFilePath & "'.", MsgBoxStyle.Critical, "Profiles")
        End If
        ' Reloading shows a changed name in the list. The edited values stay in memory even when
        ' Save failed.
        ReloadProfiles()
    End Sub

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim profile As New classProfile
        Dim number As Integer = 1

        ' The lowest free number is used. With "New Profile 1" and "New Profile 3" present, the
        ' loop stops at 2.
        profile.ID = Profiles.NextID
        Do While Profiles.ItemByName("New Profile " & number) IsNot Nothing
            number += 1
        Loop
        profile.Name = "New Profile " & number
        Profiles.Add(profile)

        ' The new profile stays in the list and is selected even when writing profiles.dat fails.
        If Not Profiles.Save() Then
            MsgBox("Unable to save the profiles to '" & Profiles.DataFilePath & "'.", MsgBoxStyle.Critical, "Profiles")
        End If
        ' The ID is set before ReloadProfiles so the reload selects the new profile. The name is
        ' then selected so typing replaces it.
        mvarCurrentProfileID = profile.ID
        ReloadProfiles()
        txtName.Focus()
        txtName.SelectAll()
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim profile As classProfile = Profiles.ItemByID(mvarCurrentProfileID)

        If profile Is Nothing Then Exit Sub
        ' This is checked before asking for confirmation, so the user is never asked about a
        ' delete that would be refused.
        If Profiles.Count <= 1 Then
            MsgBox("The last profile cannot be deleted.", MsgBoxStyle.Exclamation, "Profiles")
            Exit Sub
        End If
        If MsgBox("Delete the profile """ & profile.Name & """?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Profiles") <> MsgBoxResult.Yes Then Exit Sub

        Profiles.RemoveByID(profile.ID)
        If Profiles.Save() Then
            ' The local variable still holds the removed profile, so its name can be logged after
            ' RemoveByID.
            Log("Profile """ & profile.Name & """ deleted.")
        Else
            MsgBox("Unable to save the profiles to '" & Profiles.DataFilePath & "'.", MsgBoxStyle.Critical, "Profiles")
        End If
        ' After the delete the active profile becomes the one shown, and ReloadProfiles selects
        ' it.
        mvarCurrentProfileID = Profiles.ActiveProfile.ID
        ReloadProfiles()
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
