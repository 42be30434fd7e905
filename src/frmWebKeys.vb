''' <summary>
''' Edits hotkey bindings for browser-type programs kept under the "ProgramKeys" settings key. On
''' load it lists the description of each entry whose TYPE is "WEB" in the combo box, maps ten text
''' boxes to browser action names through clsKeySettings, and fills those boxes from the entry named
''' by currentTitle if that entry exists. newProgramKey or editProgramKey must be called before the
''' form loads, because loading reads currentTitle.Length. currentTitle, currentPath and
''' currentDescription identify the program being edited, and saveKeysForSelectedItem writes the
''' boxes back into mySettings under currentTitle. Done persists the whole map, while Add and Remove
''' keep the combo box and programProcessNames in step.
''' </summary>
Public Class frmWebKeys
    ''' <summary>
    ''' Maps each program key to its own HashMap holding TYPE, PATH, DESCRIPTION and the browser
    ''' action keys; entries are changed in place and the whole map is saved at once.
    ''' </summary>
    Dim mySettings As HashMap

    ''' <summary>
    ''' Settings keys in the same order as the combo box items; a Collection is 1-based, so combo
    ''' index i matches item i + 1.
    ''' </summary>
    Dim programProcessNames As New Collection
    Dim currentTitle As String
    Dim currentPath As String
    Dim currentDescription As String
    ''' <summary>
    ''' Set while code changes the combo selection, so cmbPrograms_SelectedIndexChanged does not
    ''' save fields under the wrong title.
    ''' </summary>
    Dim suppressEvents As Boolean

    Dim keySettingsClass As clsKeySettings

    Private Sub frmWebKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadSettings()
    End Sub
    ''' <summary>
    ''' Sets all three values; the description only becomes the frame caption when the title is not
    ''' already in the settings.
    ''' </summary>
    Public Sub newProgramKey(ByVal title As String, ByVal description As String, ByVal path As String)
        currentDescription = description
        currentTitle = title
        currentPath = path
    End Sub
    ''' <summary>
    ''' Sets only the title; path and description are read from the stored entry when the form
    ''' loads.
    ''' </summary>
    Public Sub editProgramKey(ByVal title As String)
        currentTitle = title
    End Sub

    Private Sub loadSettings()
        keySettingsClass = New clsKeySettings
        mySettings = SettingsMod.getSettingsForKey("ProgramKeys")

        Dim keyEnum = mySettings.Keys.GetEnumerator

        Dim tmpSettings As HashMap
        Dim tmpKeySettings As HashMap

        'put the programs into the combobox
        cmbPrograms.Items.Clear()
        programProcessNames.Clear()
        While (keyEnum.MoveNext)
            tmpSettings = CType(mySettings.Item(keyEnum.Current), HashMap)

            ' Entries of any other TYPE are not listed, but they stay in mySettings and are saved
            ' back unchanged.
            If (tmpSettings.Item("TYPE") = "WEB") Then
                'add the value to the cmbobox
                cmbPrograms.Items.Add(tmpSettings.Item("DESCRIPTION"))
                programProcessNames.Add(keyEnum.Current)
            End If
        End While

        ' Each setting name is paired with the text box that shows it, so keySettingsClass can
        ' move values between the settings map and the boxes.
        tmpKeySettings = New HashMap
        tmpKeySettings.setValue("BROWSERHOME", txtKey1)
        tmpKeySettings.setValue("BROWSERSEARCH", txtKey2)
        tmpKeySettings.setValue("BROWSERBACK", txtKey3)
        tmpKeySettings.setValue("BROWSERNEXT", txtKey4)
        tmpKeySettings.setValue("BROWSERRELOAD", txtKey5)
        tmpKeySettings.setValue("BROWSERSTOP", txtKey6)
        tmpKeySettings.setValue("BROWSERPLUS", txtKey7)
        tmpKeySettings.setValue("BROWSERMINUS", txtKey8)
        tmpKeySettings.setValue("BROWSERBOOKMARKS", txtKey9)
        tmpKeySettings.setValue("BROWSERLOCATION", txtKey10)
        keySettingsClass.setFieldMapping(tmpKeySettings)

        ' Blanks every box first, so a program without stored keys starts empty.
        keySettingsClass.clearAll()


        ' An empty title leaves the boxes blank and the frame caption unchanged.
        If (currentTitle.Length > 0) Then
            'add a new one
            If (mySettings.ContainsKey(currentTitle)) Then
                ' For an existing entry, the stored PATH and DESCRIPTION replace any values passed
                ' to newProgramKey.
                tmpKeySettings = CType(mySettings.Item(currentTitle), HashMap)
                keySettingsClass.setCurrentKeySettings(tmpKeySettings)
                keySettingsClass.getSettingsForFields()
                currentPath = tmpKeySettings.Item("PATH")
                currentDescription = tmpKeySettings.Item("DESCRIPTION")
            Else
                ' A new program starts from an empty map, so saving builds its entry from the
                ' boxes alone.
                keySettingsClass.setCurrentKeySettings(New HashMap)
            End If
            fraMain.Text = currentDescription & " Setup"
        End If

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        saveSettings()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies the box values into the current settings map, stamps TYPE, PATH and DESCRIPTION, and
    ''' stores the result under currentTitle, replacing any earlier entry with that key. Nothing is
    ''' stored while currentTitle is empty.
    ''' </summary>
    Private Sub saveKeysForSelectedItem()
        If Not currentTitle = "" Then
            Dim tmpSettings As HashMap = New HashMap
            keySettingsClass.setSettingsForFields()

            tmpSettings = keySettingsClass.getCurrentKeySettings
            tmpSettings.setValue("TYPE", "WEB")
            tmpSettings.setValue("PATH", currentPath)
            tmpSettings.setValue("DESCRIPTION", currentDescription)
            'will be false if manually created, so we know whether to clear directory on load...
            tmpSettings.setValue("ServerManaged", False)

            mySettings.setValue(currentTitle, tmpSettings)
        End If
    End Sub
    ''' <summary>
    ''' Builds a complete WEB entry from explicit key strings and stores it under name, replacing
    ''' any existing entry; an empty name stores nothing.
    ''' </summary>
    Private Sub storeSettingForApp(ByVal name As String, ByVal homeKey As String, ByVal searchKey As String, ByVal previousKey As String, ByVal forwardKey As String, ByVal reloadKey As String, ByVal stopKey As String, ByVal plusKey As String, ByVal minusKey As String, ByVal bookmarksKey As String, ByVal browserLocation As String, ByVal path As String, ByVal description As String)
        Dim tmpHash As HashMap

        tmpHash = New HashMap
        If (name.Length > 0) Then 'add a new one
            tmpHash.setValue("BROWSERHOME", homeKey)
            tmpHash.setValue("BROWSERSEARCH", searchKey)
            tmpHash.setValue("BROWSERBACK", previousKey)
            tmpHash.setValue("BROWSERNEXT", forwardKey)
            tmpHash.setValue("BROWSERRELOAD", reloadKey)
            tmpHash.setValue("BROWSERSTOP", stopKey)
            tmpHash.setValue("BROWSERPLUS", plusKey)
            tmpHash.setValue("BROWSERMINUS", minusKey)
            tmpHash.setValue("BROWSERBOOKMARKS", bookmarksKey)
            tmpHash.setValue("BROWSERLOCATION", browserLocation)
            tmpHash.setValue("TYPE", "WEB")
            tmpHash.setValue("PATH", path)
            tmpHash.setValue("DESCRIPTION", description)
            mySettings.setValue(name, tmpHash)
        End If
    End Sub
    Private Sub saveSettings()
        ' Runs before the map is persisted so that unsaved edits to the current program are
        ' included.
        saveKeysForSelectedItem()
        SettingsMod.saveSettingsForKey("ProgramKeys", mySettings)
    End Sub
    Private Sub loadKeysForSelectedItem()
    End Sub
    Private Sub clearAll()
        keySettingsClass.clearAll()
    End Sub
    ''' <summary>
    ''' Each numbered key button acts on the text box with the same number.
    ''' </summary>
    Private Sub cmdKeys1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys1.Click
        keySettingsClass.setHotKeys(txtKey1)
    End Sub

    Private Sub cmdKeys2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys2.Click
        keySettingsClass.setHotKeys(txtKey2)
    End Sub

    Private Sub cmdKeys3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys3.Click
        keySettingsClass.setHotKeys(txtKey3)
    End Sub

    Private Sub cmdKeys4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys4.Click
        keySettingsClass.setHotKeys(txtKey4)
    End Sub

    Private Sub cmdKeys5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys5.Click
        keySettingsClass.setHotKeys(txtKey5)
    End Sub

    Private Sub cmdKeys6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys6.Click
        keySettingsClass.setHotKeys(txtKey6)
    End Sub

    Private Sub cmdKeys7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys7.Click
        keySettingsClass.setHotKeys(txtKey7)
    End Sub

    Private Sub cmdKeys8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys8.Click
        keySettingsClass.setHotKeys(txtKey8)
    End Sub

    Private Sub cmdKeys9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys9.Click
        keySettingsClass.setHotKeys(txtKey9)
    End Sub

    Private Sub cmdKeys10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys10.Click
        keySettingsClass.setHotKeys(txtKey10)
    End Sub


    ''' <summary>
    ''' Each numbered clear button clears the text box with the same number.
    ''' </summary>
    Private Sub cmdClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear1.Click
        keySettingsClass.clearField(txtKey1, Nothing)
    End Sub

    Private Sub cmdClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear2.Click
        keySettingsClass.clearField(txtKey2, Nothing)
    End Sub

    Private Sub cmdClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear3.Click
        keySettingsClass.clearField(txtKey3, Nothing)
    End Sub

    Private Sub cmdClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear4.Click
        keySettingsClass.clearField(txtKey4, Nothing)
    End Sub

    Private Sub cmdClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear5.Click
        keySettingsClass.clearField(txtKey5, Nothing)
    End Sub

    Private Sub cmdClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear6.Click
        keySettingsClass.clearField(txtKey6, Nothing)
    End Sub

    Private Sub cmdClear7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear7.Click
        keySettingsClass.clearField(txtKey7, Nothing)
    End Sub

    Private Sub cmdClear8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear8.Click
        keySettingsClass.clearField(txtKey8, Nothing)
    End Sub

    Private Sub cmdClear9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear9.Click
        keySettingsClass.clearField(txtKey9, Nothing)
    End Sub

    Private Sub cmdClear10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear10.Click
        keySettingsClass.clearField(txtKey10, Nothing)
    End Sub


    Private Sub cmbPrograms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrograms.SelectedIndexChanged
        If (suppressEvents) Then
            Exit Sub
        End If

        ' Stores the boxes under currentTitle, which this handler does not change.
        saveKeysForSelectedItem()

        loadKeysForSelectedItem()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim selectedIndex As Integer
        Dim fileLoaded As FileVersionInfo

        ' Resetting the name first means a cancelled dialog leaves it empty, which the check below
        ' treats as "nothing chosen".
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Executables|*.exe"
        OpenFileDialog1.ShowDialog()

        If Not OpenFileDialog1.FileName = "" Then
            ' Stores the previous program's keys before the current values are replaced by the new
            ' file's.
            saveKeysForSelectedItem()

            fileLoaded = FileVersionInfo.GetVersionInfo(OpenFileDialog1.FileName)

            ' A missing version description aborts the add before the current program is
            ' replaced; an empty one falls back to the title taken from the file name.
            If (fileLoaded.FileDescription Is Nothing) Then
                MsgBox("Error getting application name")
                Return
            Else
                currentDescription = fileLoaded.FileDescription
            End If

            'get the title of the program
            currentTitle = Utils.GetFileNameFromPath(OpenFileDialog1.FileName, True)
            currentPath = OpenFileDialog1.FileName

            ' An executable whose FileDescription is an empty string is listed by its title
            ' instead.
            If (currentDescription = "") Then
                currentDescription = currentTitle
            End If

            ' Without suppression, changing SelectedIndex would run the save handler with the new
            ' title while the previous program's keys are still in the boxes, storing those keys
            ' under the new program.
            suppressEvents = True
            programProcessNames.Add(currentTitle)
            ' Items.Add returns the index of the new item, which is then selected, so the new
            ' program becomes the visible one.
            selectedIndex = cmbPrograms.Items.Add(currentDescription)
            cmbPrograms.SelectedIndex = selectedIndex
            suppressEvents = False

            ' Blanks the boxes for the newly added program.
            clearAll()
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        ' Cleared before the selection check, so clicking Remove with nothing selected also stops
        ' Done from storing the program being edited.
        currentTitle = ""
        If (cmbPrograms.SelectedIndex < 0) Then
            Exit Sub
        End If

        ' Converts the 0-based combo index to the 1-based Collection position; for example, combo
        ' index 0 reads item 1.
        currentTitle = programProcessNames.Item(cmbPrograms.SelectedIndex + 1)

        If (mySettings.ContainsKey(currentTitle)) Then
            mySettings.Remove(currentTitle)
            ' No program is current now, so Done does not store the removed one again.
            currentTitle = ""
            suppressEvents = True
            ' The Collection entry must be removed first, while SelectedIndex still points at the
            ' removed row, because RemoveAt on the combo box changes the selection.
            programProcessNames.Remove(cmbPrograms.SelectedIndex + 1)
            cmbPrograms.Items.RemoveAt(cmbPrograms.SelectedIndex)
            If (cmbPrograms.Items.Count > 0) Then
                ' Selects the last remaining program; for example, removing one of three items
                ' leaves two, and index 1 is selected.
                cmbPrograms.SelectedIndex = cmbPrograms.Items.Count - 1
            End If
            loadKeysForSelectedItem()
            suppressEvents = False
        End If
    End Sub


End Class
