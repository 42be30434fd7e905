Imports System.Reflection.Assembly
Imports System.Drawing.Imaging
Imports System.Xml 'XMLNode
Imports System.ComponentModel
Imports Microsoft.VisualBasic

''' <summary>
''' Settings dialog for one program's media and custom key shortcuts. Call newProgramKey or
''' editProgramKey before the form loads, because Load reads currentTitle.
''' </summary>
Public Class frmMediaKeys

    ''' <summary>
    ''' This holds the whole "ProgramKeys" map, keyed by program title. It is saved back as a whole,
    ''' so entries that are not "MEDIA" must be kept in it untouched.
    ''' </summary>
    Dim mySettings As HashMap
    ''' <summary>
    ''' This is a VB Collection, so it is 1-based. Item n holds the mySettings key for listPrograms
    ''' row n-1.
    ''' </summary>
    Dim programProcessNames As New Collection
    Private currentTitle As String
    Private currentPath As String
    Private currentDescription As String
    ''' <summary>
    ''' While this is True, cmbPrograms_SelectedIndexChanged returns at once, so changes made in
    ''' code do not trigger a save.
    ''' </summary>
    Private suppressEvents As Boolean
    Private keySettingsClass As clsKeySettings

    Private modifyKey As String 'used in the modify key dialog to carry the arbitrary key code from the menu function

    Private Sub frmMediaKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadSettings()
    End Sub

    ''' <summary>
    ''' The description and path are kept because a title not yet in mySettings has no stored entry
    ''' to read them from.
    ''' </summary>
    Public Sub newProgramKey(ByVal title As String, ByVal description As String, ByVal path As String)
        currentDescription = description
        currentTitle = title
        currentPath = path
    End Sub
    ''' <summary>
    ''' Only the title is set here. Path and description are read from the stored entry in
    ''' loadSettings.
    ''' </summary>
    Public Sub editProgramKey(ByVal title As String)
        currentTitle = title
    End Sub
    Private Sub loadSettings()

        Me.keySettingsClass = New clsKeySettings
        Me.mySettings = SettingsMod.getSettingsForKey("ProgramKeys")
        ' The list box, the combo and programProcessNames are all filled in this one pass. That
        ' keeps their positions in step, which cmdRemove_Click relies on.
        Dim e As System.Collections.IEnumerator = Me.mySettings.Keys.GetEnumerator

        'programs list saved in mySettings
        Me.cmbPrograms.Items.Clear()
        programProcessNames.Clear()
        listPrograms.Items.Clear()
        Do While e.MoveNext
            Dim thisSetting As HashMap = CType(Me.mySettings(e.Current), HashMap)
            ' Only MEDIA entries are listed. Other types stay in mySettings and are written back
            ' unchanged on save.
            If thisSetting("TYPE") = "MEDIA" Then
                listPrograms.Items.Add(thisSetting("DESCRIPTION"))
                cmbPrograms.Items.Add(thisSetting("DESCRIPTION")) 'executable filename
                ' This stores the mySettings key (the title), not the description shown in the
                ' list. The list text therefore cannot be used to look up the entry.
                programProcessNames.Add(e.Current, Nothing, Nothing, Nothing) 'this collection will have names for all the media selection programs
            End If

        Loop

        'note: programProcessNames will contain the process title (in first index) and the description (which is also key in mySettings) as the first item
        'as such they have the exact same index as in the list box. For the media programs collection of process names. however
        'description may differ from title - as such they are not direct indexes on the list programs control

        'one setup for each program

        'program options: rawkeysend vs. sendInput (pressAndReleaseKEy) global vs. local. becomes part of key definition

        'load settings for current app into fields
        Dim thisKeySetting As New HashMap, thisItemSetting As HashMap
        'associate fields to settings names
        thisKeySetting.setValue("PLAYPAUSE", Me.txtPlayHotkey)
        thisKeySetting.setValue("TRACKNEXT", Me.txtForwardHotKey)
        thisKeySetting.setValue("TRACKPREV", Me.txtPreviousHotkey)
        thisKeySetting.setValue("MEDIAPLUS", Me.txtPlusHotkey)
        thisKeySetting.setValue("MEDIAMINUS", Me.txtMinusHotkey)
        thisKeySetting.setValue("MEDIAMENU", Me.txtMenuHotkey)
        thisKeySetting.setValue("TRACKFORWARD", Me.txtFastForwardHotkey)
        thisKeySetting.setValue("TRACKREWIND", Me.txtRewindHotkey)
        thisKeySetting.setValue("MEDIACUSTOMKEY1", Me.txtCustom1)
        thisKeySetting.setValue("MEDIACUSTOMKEY2", Me.txtCustom2)
        thisKeySetting.setValue("MEDIACUSTOMKEY3", Me.txtCustom3)
        thisKeySetting.setValue("MEDIACUSTOMKEY4", Me.txtCustom4)
        thisKeySetting.setValue("MEDIACUSTOMKEY5", Me.txtCustom5)
        thisKeySetting.setValue("MEDIACUSTOMKEY6", Me.txtCustom6)
        thisKeySetting.setValue("MEDIACUSTOMKEY7", Me.txtCustom7)
        thisKeySetting.setValue("MEDIACUSTOMKEY8", Me.txtCustom8)

        thisKeySetting.setValue("MEDIACUSTOMKEYNAME1", Me.txtHotkeyName1)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME2", Me.txtHotkeyName2)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME3", Me.txtHotkeyName3)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME4", Me.txtHotkeyName4)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME5", Me.txtHotkeyName5)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME6", Me.txtHotkeyName6)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME7", Me.txtHotkeyName7)
        thisKeySetting.setValue("MEDIACUSTOMKEYNAME8", Me.txtHotkeyName8)

        ' The names mapped above are the per-field setting names. The mapping is handed over
        ' before clearAll and getSettingsForFields run below.
        keySettingsClass.setFieldMapping(thisKeySetting)

        'clear all fields
        keySettingsClass.clearAll()

        'determine current selection in list
        If listPrograms.Items.Count > 0 Then 'we have a selection

        End If

        ' This also unchecks scroll mapping, so a title with no stored entry starts with it off.
        Me.clearAll()

        'we have a current title - if this program is listed already
        If Me.currentTitle.Length > 0 Then
            If Me.mySettings.ContainsKey(Me.currentTitle) Then
                thisItemSetting = CType(mySettings(Me.currentTitle), HashMap)
                ' The item must be set as current before getSettingsForFields fills the text boxes
                ' from it.
                Me.keySettingsClass.setCurrentKeySettings(thisItemSetting)
                Me.keySettingsClass.getSettingsForFields()


                ' SCROLLMAPPING is stored as a Boolean by saveKeysForSelectedItem.
                Me.chkScrollMapping.Checked = thisItemSetting("SCROLLMAPPING")
                ' For a title that is already stored, the stored path and description replace any
                ' values passed to newProgramKey.
                Me.currentPath = thisItemSetting("PATH")
                Me.currentDescription = thisItemSetting("DESCRIPTION")
            Else
                'key settings for new items
                Me.keySettingsClass.setCurrentKeySettings(New HashMap)
            End If
            Me.fraOptions.Text = Me.currentDescription & " Setup"
        End If
        ' The dialog always opens on the Media Keys tab.
        Me.TabControl1.SelectedTab = Me.TabControl1.TabPages.Item(0)

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Nothing is written, and mySettings is reloaded on the next Load, so edits are dropped.
        Me.Close()
    End Sub

    Private Sub cmdDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDone.Click
        ' Saving must happen before Close. The fields are read from the still-open form.
        saveSettings()
        Me.Close()
    End Sub
    Private Sub saveSettings()
        saveKeysForSelectedItem()

        'save to disk
        SettingsMod.saveSettingsForKey("ProgramKeys", Me.mySettings)
    End Sub
    Private Sub saveKeysForSelectedItem()
        ' With an empty title nothing is stored, but saveSettings still writes the map to disk.
        If Me.currentTitle <> "" Then

            Dim thisItemSetting As New HashMap 'empty hashmap
            ' Fields are pushed into the current settings first, so the map returned below holds
            ' the text the user sees now.
            Me.keySettingsClass.setSettingsForFields()
            'convert current item to a hashmap (save from whatever class it is now currently configured as)
            thisItemSetting = Me.keySettingsClass.getCurrentKeySettings


            ' If there is no current map, the item is skipped and nothing is stored for this
            ' title.
            If thisItemSetting Is Nothing Then Exit Sub
            thisItemSetting.setValue("SCROLLMAPPING", Me.chkScrollMapping.Checked)
            ' "MEDIA" is the value loadSettings filters on. Without it, the entry would not be
            ' listed next time.
            thisItemSetting.setValue("TYPE", "MEDIA")
            thisItemSetting.setValue("PATH", Me.currentPath)
            thisItemSetting.setValue("DESCRIPTION", Me.currentDescription)
            thisItemSetting.setValue("ServerManaged", False)
            ' This replaces any entry already stored under this title.
            Me.mySettings.setValue(Me.currentTitle, thisItemSetting)

        End If
    End Sub
    Private Sub cmdKeys1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys1.Click
        'let user choose
        Me.keySettingsClass.setHotKeys(Me.txtPlayHotkey)
    End Sub

    Private Sub cmdKeys2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys2.Click
        Me.keySettingsClass.setHotKeys(Me.txtForwardHotKey)
    End Sub

    Private Sub cmdKeys3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys3.Click
        Me.keySettingsClass.setHotKeys(Me.txtPreviousHotkey)
    End Sub

    Private Sub cmdKeys4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys4.Click
        Me.keySettingsClass.setHotKeys(Me.txtMenuHotkey)
    End Sub

    Private Sub cmdKeys5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys5.Click
        Me.keySettingsClass.setHotKeys(Me.txtPlusHotkey)
    End Sub

    Private Sub cmdKeys6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys6.Click
        Me.keySettingsClass.setHotKeys(Me.txtMinusHotkey)
    End Sub

    Private Sub cmdKeys7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys7.Click
        Me.keySettingsClass.setHotKeys(Me.txtFastForwardHotkey)
    End Sub

    Private Sub cmdKeys8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeys8.Click
        Me.keySettingsClass.setHotKeys(Me.txtRewindHotkey)
    End Sub

    Private Sub cmdClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear1.Click
        ' Media keys have no name box, so Nothing is passed. Custom keys pass their name box so
        ' the name is cleared too.
        Me.keySettingsClass.clearField(Me.txtPlayHotkey, Nothing)
    End Sub

    Private Sub cmdClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear2.Click
        Me.keySettingsClass.clearField(Me.txtForwardHotKey, Nothing)
    End Sub

    Private Sub cmdClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear3.Click
        Me.keySettingsClass.clearField(Me.txtPreviousHotkey, Nothing)
    End Sub

    Private Sub cmdClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear4.Click
        Me.keySettingsClass.clearField(Me.txtMenuHotkey, Nothing)
    End Sub

    Private Sub cmdClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear5.Click
        Me.keySettingsClass.clearField(Me.txtPlusHotkey, Nothing)
    End Sub

    Private Sub cmdClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear6.Click
        Me.keySettingsClass.clearField(Me.txtMinusHotkey, Nothing)
    End Sub

    Private Sub cmdClear7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear7.Click
        Me.keySettingsClass.clearField(Me.txtFastForwardHotkey, Nothing)
    End Sub

    Private Sub cmdClear8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear8.Click
        Me.keySettingsClass.clearField(Me.txtRewindHotkey, Nothing)
    End Sub

    Private Sub cmdCustomClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear1.Click
        ' The custom key's name box is passed with its key box so both are cleared together.
        Me.keySettingsClass.clearField(Me.txtCustom1, Me.txtHotkeyName1)
    End Sub

    Private Sub cmdCustomClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear2.Click
        Me.keySettingsClass.clearField(Me.txtCustom2, Me.txtHotkeyName2)
    End Sub

    Private Sub cmdCustomClear3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear3.Click
        Me.keySettingsClass.clearField(Me.txtCustom3, Me.txtHotkeyName3)
    End Sub

    Private Sub cmdCustomClear4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear4.Click

        Me.keySettingsClass.clearField(Me.txtCustom4, Me.txtHotkeyName4)
    End Sub

    Private Sub cmdCustomClear5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear5.Click
        Me.keySettingsClass.clearField(Me.txtCustom5, Me.txtHotkeyName5)
    End Sub

    Private Sub cmdCustomClear6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear6.Click
        Me.keySettingsClass.clearField(Me.txtCustom6, Me.txtHotkeyName6)
    End Sub

    Private Sub cmdCustomClear7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear7.Click
        Me.keySettingsClass.clearField(Me.txtCustom7, Me.txtHotkeyName7)
    End Sub

    Private Sub cmdCustomClear8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomClear8.Click

        Me.keySettingsClass.clearField(Me.txtCustom8, Me.txtHotkeyName8)
    End Sub
    Private Sub cmdCustomKeys1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys1.Click
        'let user choose
        Me.keySettingsClass.setHotKeys(Me.txtCustom1)
    End Sub

    Private Sub cmdCustomKeys2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys2.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom2)
    End Sub

    Private Sub cmdCustomKeys3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys3.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom3)
    End Sub

    Private Sub cmdCustomKeys4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys4.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom4)
    End Sub

    Private Sub cmdCustomKeys5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys5.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom5)
    End Sub

    Private Sub cmdCustomKeys6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys6.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom6)
    End Sub

    Private Sub cmdCustomKeys7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys7.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom7)
    End Sub

    Private Sub cmdCustomKeys8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCustomKeys8.Click
        Me.keySettingsClass.setHotKeys(Me.txtCustom8)
    End Sub

    Private Sub loadKeysForSelectedItem()
    End Sub
    Private Sub assignSettingToField(ByVal txtBox As TextBox, ByVal thisSetting As HashMap, ByVal key As String)
        ' A missing key gives an empty box rather than a failed conversion.
        If thisSetting(key) Is Nothing Then
            txtBox.Text = ""
        Else
            txtBox.Text = CType(thisSetting(key), String)
        End If
    End Sub
    Private Sub assignFieldToSetting(ByRef txtBox As TextBox, ByRef thisSetting As HashMap, ByVal key As String)
        thisSetting.setValue(key, txtBox.Text)
    End Sub
    Private Sub clearAll()

        Me.keySettingsClass.clearAll()
        Me.chkScrollMapping.Checked = False
    End Sub

    Private Sub cmbPrograms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrograms.SelectedIndexChanged
        ' Selection changes made in code are ignored while suppressEvents is set.
        If Me.suppressEvents Then Exit Sub

        'get settings for next item
        'first, save last item ....
        saveKeysForSelectedItem()

        'now load settings for the current title value
        Me.loadKeysForSelectedItem()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        'get file path and title
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Executables|*.exe"
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName = "" Then Exit Sub
        'save current
        saveKeysForSelectedItem()
        Dim i As Integer
        Dim fileDetails As FileVersionInfo
        'open de file version info
        fileDetails = FileVersionInfo.GetVersionInfo(OpenFileDialog1.FileName)

        ' A file with no version resource gives a Nothing FileDescription, so the user is told and
        ' the add stops here, before the current program is replaced.
        If fileDetails.FileDescription Is Nothing Then
            MsgBox("Error getting application name")
            Exit Sub
        Else
            Me.currentDescription = fileDetails.FileDescription
        End If

        'fetch file name from path
        Me.currentTitle = GetFileNameFromPath(OpenFileDialog1.FileName, True)
        Me.currentPath = OpenFileDialog1.FileName

        ' An empty description falls back to the title, so the Setup heading is never blank.
        If Me.currentDescription = "" Then Me.currentDescription = Me.currentTitle

        'suppress click events
        Me.suppressEvents = True

        'add file path
        Me.programProcessNames.Add(Me.currentTitle)
        listPrograms.Items.Add(Me.currentDescription)
        cmbPrograms.Items.Add(Me.currentDescription)

        Me.suppressEvents = False
        Me.clearAll()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        'remove file path 
        'if it is the last one clear all values
        Me.currentTitle = ""
        Dim thisIndex As Integer = Me.listPrograms.SelectedIndex
        ' SelectedIndex is -1 when no row is selected.
        If Me.listPrograms.SelectedIndex < 0 Then Exit Sub
        ' The +1 turns the 0-based list index into the 1-based Collection index. For example, list
        ' row 0 maps to item 1.
        Me.currentTitle = CStr(Me.programProcessNames.Item(thisIndex + 1)) 'note this compensated for the different index value and 
        'lets get the path for the current running app (ie the calc.exe)
        If Me.mySettings.ContainsKey(Me.currentTitle) Then

            'remove from key settings
            mySettings.Remove(Me.currentTitle)
            ' No program is current now, so Done does not store the removed one again.
            Me.currentTitle = ""

            'suppress click events
            Me.suppressEvents = True

            'remove from collection and list
            Me.programProcessNames.Remove(thisIndex + 1)
            'remove from list
            listPrograms.Items.RemoveAt(thisIndex)
            cmbPrograms.Items.RemoveAt(thisIndex)
            'select another item if available
            If listPrograms.Items.Count > 0 Then listPrograms.SelectedIndex = listPrograms.Items.Count - 1

            ' This is called while suppressEvents is True, so the selection change above does not
            ' trigger a save.
            Me.loadKeysForSelectedItem()

            Me.suppressEvents = False
        End If

    End Sub

  
    Private Sub listPrograms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listPrograms.SelectedIndexChanged

    End Sub
    Private Sub updateActionButtonStatus()
        ' SelectedIndex is -1 with no selection, which disables the options frame and the Remove
        ' and Publish buttons.
        Dim isEnabled As Boolean = listPrograms.SelectedIndex > -1
        Me.fraOptions.Enabled = isEnabled
        Me.cmdRemove.Enabled = isEnabled
        Me.cmdShare.Enabled = isEnabled
    End Sub

   
End Class
