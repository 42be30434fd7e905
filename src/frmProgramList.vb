''' <summary>
''' Shows two lists of programs read from settings: managed programs under "ProgramKeysManaged",
''' whose check boxes mirror each entry's Active flag, and user-added programs under "ProgramKeys".
''' Each action re-reads the settings map, finds the entry whose DESCRIPTION equals the selected
''' list text, changes it and saves the whole map back with SettingsMod.saveSettingsForKey. New
''' programs are set up in frmWebKeys or frmMediaKeys according to their type. Since entries are
''' found by description, two entries with the same DESCRIPTION resolve to whichever the key
''' enumeration reaches first.
''' </summary>
Public Class frmProgramList
    Private Sub frmProgramList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        loadList()
    End Sub
    Private Sub loadList()
        '--Load the managed programs
        Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeysManaged")
        Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
        Dim programAttributes As HashMap

        ' Both lists are cleared before refilling, because add, remove and shift-download all call
        ' this again and would otherwise show entries twice.
        listProgramsManaged.Items.Clear()
        Do While keySetEnumerator.MoveNext
            programAttributes = keyArray(keySetEnumerator.Current)
            listProgramsManaged.Items.Add(programAttributes("DESCRIPTION"))
            ' Count - 1 is the index of the row just added. After Clear no row is selected, so the
            ' deferred ItemCheck handler raised by this call exits at its SelectedIndex check.
            If (programAttributes("Active")) Then
                listProgramsManaged.SetItemCheckState(listProgramsManaged.Items.Count - 1, CheckState.Checked)
            End If
        Loop

        '--Load the user added programs--
        keyArray = SettingsMod.getSettingsForKey("ProgramKeys")
        keySetEnumerator = keyArray.Keys.GetEnumerator
        listPrograms.Items.Clear()
        Do While keySetEnumerator.MoveNext
            programAttributes = keyArray(keySetEnumerator.Current)
            listPrograms.Items.Add(programAttributes("DESCRIPTION"))
        Loop

        ' Clearing the list drops its selection, so this normally leaves Remove, Share and Modify
        ' disabled until the user picks a row.
        updateActionButtonStatus()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If MsgBox("Are you sure you want to remove this program?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeys")
            Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
            Dim programAttributes As HashMap
            Do While keySetEnumerator.MoveNext
                programAttributes = keyArray(keySetEnumerator.Current)
                If (programAttributes("DESCRIPTION") = listPrograms.Text) Then
                    ' The loop ends at once after the removal, so the enumerator is never advanced
                    ' over the changed map.
                    keyArray.Remove(keySetEnumerator.Current)
                    SettingsMod.saveSettingsForKey("ProgramKeys", keyArray)
                    Exit Do
                End If
            Loop
            ' The lists are reloaded even when no description matched, in which case nothing was
            ' saved.
            loadList()
        End If
    End Sub

    Private Sub cmdModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModify.Click
        Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeys")
        Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
        Dim programAttributes As HashMap
        Do While keySetEnumerator.MoveNext
            programAttributes = keyArray(keySetEnumerator.Current)
            ' An entry whose TYPE is neither WEB nor MEDIA opens no editor, and the search goes on
            ' to later entries with the same description.
            If (programAttributes("DESCRIPTION") = listPrograms.Text) Then
                If (programAttributes("TYPE") = "WEB") Then
                    frmWebKeys.editProgramKey(keySetEnumerator.Current)
                    frmWebKeys.ShowDialog()
                    Exit Sub
                ElseIf (programAttributes("TYPE") = "MEDIA") Then
                    frmMediaKeys.editProgramKey(keySetEnumerator.Current)
                    frmMediaKeys.ShowDialog()
                    Exit Sub
                End If

            End If
        Loop
    End Sub

    Private Sub cmdAddWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddWeb.Click
        addProgram("WEB")
    End Sub

    Private Sub cmdAddMedia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMedia.Click
        addProgram("MEDIA")
    End Sub
    Private Sub addProgram(ByVal programType As String)
        ' Holding Shift while clicking either Add button downloads a remote by product ID instead,
        ' and programType is not used on that path.
        If (My.Computer.Keyboard.ShiftKeyDown) Then
            Dim productID As String = InputBox("Please enter the product ID you wish to download", "Add new remote")
            ' A cancelled InputBox returns an empty string, so nothing is downloaded.
            If productID.Length > 0 Then
                SettingsMod.checkForNewRemotes(productID)
                loadList()
            End If
        Else
            Dim applicationDescription As String
            Dim applicationName As String
            Dim applicationPath As String
            ' FileName is reset first so that a cancelled dialog leaves it empty and the test
            ' below skips the add.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Executables|*.exe"
            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName <> "" Then
                Dim applicationInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(OpenFileDialog1.FileName)
                applicationName = Utils.GetFileNameFromPath(OpenFileDialog1.FileName, True)
                applicationPath = OpenFileDialog1.FileName

                If applicationInfo.FileDescription Is Nothing Then
                    MsgBox("Error getting application name")
                    Exit Sub
                Else
                    applicationDescription = applicationInfo.FileDescription
                    ' An executable with an empty file description is listed under its file name
                    ' instead.
                    If (applicationDescription = "") Then applicationDescription = applicationName
                End If

                Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeys")
                Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
                Dim programAttributes As HashMap

                Do While keySetEnumerator.MoveNext
                    programAttributes = keyArray(keySetEnumerator.Current)
                    ' The stored keys are compared with the file name, not the description, so the
                    ' same executable cannot be added twice even under a different description.
                    If (keySetEnumerator.Current = applicationName) Then
                        MsgBox("This program already exists, to make changes please modify the existing copy.")

                        Exit Sub
                    End If
                Loop
                If (programType = "WEB") Then
                    frmWebKeys.newProgramKey(applicationName, applicationDescription, applicationPath)
                    frmWebKeys.ShowDialog()
                ElseIf (programType = "MEDIA") Then
                    frmMediaKeys.newProgramKey(applicationName, applicationDescription, applicationPath)
                    frmMediaKeys.ShowDialog()
                End If
                ' Reloading after the editor dialog closes shows whatever it saved.
                loadList()
            End If
        End If
    End Sub
    Private Sub updateActionButtonStatus()
        ' SelectedIndex is -1 when nothing is selected, which disables all three buttons.
        Dim itemSelected As Boolean = listPrograms.SelectedIndex > -1

        cmdRemove.Enabled = itemSelected
        cmdShare.Enabled = itemSelected
        cmdModify.Enabled = itemSelected
    End Sub
    Private Sub listPrograms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listPrograms.SelectedIndexChanged
        updateActionButtonStatus()
    End Sub

    Private Sub cmdShare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShare.Click
        If MsgBox("Are you sure that you want to publish this remote? (Please make sure this remote is unique or adds functionality to an existing remote.)", MsgBoxStyle.YesNo, "Publish Remote") = MsgBoxResult.Yes Then
            Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeys")
            Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
            Dim programAttributes As HashMap
            Do While keySetEnumerator.MoveNext
                programAttributes = keyArray(keySetEnumerator.Current)
                If (programAttributes("DESCRIPTION") = listPrograms.Text) Then
                    ' publishRemote returns the remote's key, and an empty result means nothing is
                    ' recorded locally.
                    Dim remoteKey As String = SettingsMod.publishRemote(programAttributes)
                    If (remoteKey <> "") Then
                        ' The key is stored as PID on the entry, and the whole map is saved so it
                        ' persists.
                        programAttributes.setValue("PID", remoteKey)
                        keyArray.setValue(keySetEnumerator.Current, programAttributes)
                        SettingsMod.saveSettingsForKey("ProgramKeys", keyArray)
                    End If
                    ' The search ends at the first matching description, whether or not publishing
                    ' returned a key.
                    Exit Sub
                End If
            Loop
        End If
    End Sub
    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        Me.Close()
    End Sub
    Private Sub listProgramsManaged_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles listProgramsManaged.ItemCheck
        ' The new state is set after this event, so the selected row is saved once it has been.
        BeginInvoke(New EventHandler(AddressOf listProgramsManaged_SelectedValueChanged), sender, e)
    End Sub

    ''' <summary>
    ''' The same routine also runs from ItemCheck through BeginInvoke. It always reads the selected
    ''' row, not the index carried in the event arguments, so it relies on clicking a check box also
    ''' selecting that row.
    ''' </summary>
    Private Sub listProgramsManaged_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listProgramsManaged.SelectedValueChanged
        If listProgramsManaged.SelectedIndex < 0 Then
            Exit Sub
        End If
        Dim keyArray As HashMap = SettingsMod.getSettingsForKey("ProgramKeysManaged")
        Dim keySetEnumerator As IEnumerator = keyArray.Keys.GetEnumerator
        Dim programAttributes As HashMap
        ' The row's text is the DESCRIPTION that loadList added, which is how the stored entry is
        ' found.
        Dim selectedDescription As String = listProgramsManaged.Items(listProgramsManaged.SelectedIndex).ToString()
        Dim programUpdated As Boolean = False
        Do While keySetEnumerator.MoveNext
            programAttributes = keyArray(keySetEnumerator.Current)
            If (programAttributes("DESCRIPTION") = selectedDescription) Then
                Utils.debugPrint(selectedDescription & " " & listProgramsManaged.GetItemCheckState(listProgramsManaged.SelectedIndex))
                ' The setting is written only when the stored Active flag differs from the check
                ' box. For example, stored True with the box now unchecked sets Active to False
                ' and marks the map for saving.
                If programAttributes("Active") <> IIf(listProgramsManaged.GetItemCheckState(listProgramsManaged.SelectedIndex) = CheckState.Checked, True, False) Then
                    programAttributes.Item("Active") = IIf(listProgramsManaged.GetItemCheckState(listProgramsManaged.SelectedIndex) = CheckState.Checked, True, False)
                    programUpdated = True
                End If

                Exit Do
            End If
        Loop
        ' Nothing is saved when the state already matched, such as after a plain selection change
        ' with no toggle.
        If programUpdated Then
            Utils.debugPrint("SAVED")
            SettingsMod.saveSettingsForKey("ProgramKeysManaged", keyArray)
        End If
    End Sub
End Class
