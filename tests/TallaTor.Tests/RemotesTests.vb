''' <summary>
''' Checks per-program remotes: the key sets stored in the ProgramKeys setting, the managed remotes
''' in ProgramKeysManaged, and the dialogs that edit, share and download them. appChange imitates
''' the foreground program changing by calling the form's handler directly. Editor windows are
''' driven through server.InDialog and WithDialog. Any click that opens a modal window is queued
''' with BeginInvoke, so the callback returns before that window blocks. Tests that open editors
''' first close any dialog left open by an earlier test.
''' </summary>
<Collection("server")>
Public Class RemotesTests
    Private ReadOnly server As ServerFixture
    Private ReadOnly US As String = ChrW(31)

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    Private Sub appChange(ByVal name As String, ByVal description As String)
        ' The first argument is always 42, and the path is built as /opt/<name>.exe from the name
        ' given.
        server.CallForm("applicationManager_gotAppChange", 42, name, description, "/opt/" & name & ".exe")
    End Sub

    <Fact>
    Public Sub MediaAndWebCommandsUseTheCurrentProgramsKeys()
        Dim programs As New HashMap
        ' The VLC remote maps PLAYPAUSE to Control+p, and custom key 1 is named "Shuffle" and
        ' sends s.
        Dim vlc As HashMap = setSettingForMediaApp("vlc", "Control+p", "", "", "", "", "", "", "", False, "/opt/vlc.exe", "VLC media player")
        vlc.setValue("MEDIACUSTOMKEYNAME1", "Shuffle")
        vlc.setValue("MEDIACUSTOMKEY1", "s")
        programs.setValue("vlc", vlc)
        saveSettingsForKey("ProgramKeys", programs)
        Dim managed As New HashMap
        Dim browser As HashMap = setSettingForWebApp("browser", "", "", "Alt+Left", "", "", "", "", "", "", "", "/opt/browser.exe", "Browser")
        ' A managed remote is used only while its "Active" value is True, as the end of this test
        ' shows.
        browser.setValue("Active", True)
        managed.setValue("Browser", browser)
        saveSettingsForKey("ProgramKeysManaged", managed)

        Using client As TestClient = server.Connected()
            appChange("VLC", "VLC media player")
            ' Field 3 is "0" for a media remote. Field 4 lists the custom key names separated by
            ' ChrW(31): "Shuffle" followed by seven separators, so eight slots, seven of them
            ' empty.
            Assert.Equal({"APPCHANGE", "VLC", "VLC media player", "0", "Shuffle" & New String(ChrW(31), 7)}, client.Expect("APPCHANGE"))
            client.Send("PLAYPAUSE")
            Assert.Equal("KEY_EVENT|p|CTRL|0", server.Helper.NextEvent())
            client.Send("MEDIACUSTOMKEY1")
            Assert.Equal("KEY_EVENT|s||0", server.Helper.NextEvent())

            appChange("browser", "Browser")
            ' For the browser, field 3 is "1", the value for a web remote.
            Assert.Equal("1", client.Expect("APPCHANGE")(3))
            client.Send("BROWSERBACK")
            Assert.Equal("KEY_EVENT|LEFT|ALT|0", server.Helper.NextEvent())

            ' A managed remote that is turned off is not used.
            browser.setValue("Active", False)
            ' The changed map has to be saved again and the program change repeated before the
            ' server uses the new Active value.
            saveSettingsForKey("ProgramKeysManaged", managed)
            appChange("browser", "Browser")
            ' With its only remote turned off, the browser gets "2", and BROWSERBACK is expected
            ' to send no key within a second.
            Assert.Equal("2", client.Expect("APPCHANGE")(3))
            client.Send("BROWSERBACK")
            Assert.Null(server.Helper.NextEvent(1000))
        End Using
    End Sub

    <Fact>
    Public Sub MediaKeyEditorSavesKeysAndScriptsAndShowsThemAgain()
        server.CloseDialogs()
        ' Starting from an empty ProgramKeys map ensures the editor saves a new "player" entry
        ' instead of changing an old one.
        saveSettingsForKey("ProgramKeys", New HashMap)
        appChange("player", "Player")
        ' StartCall runs the form's click handler without waiting for it, because the handler
        ' shows the media key editor as a modal window.
        server.StartCall("cmdShowMediaKeys_Click", Nothing, EventArgs.Empty)
        pickKeys(Function(editor) editor.cmdKeys1, Sub(dialog)
                                                      dialog.radioKeyboard.Checked = True
                                                      dialog.chkCtrl.Checked = True
                                                      dialog.cmbKeys.Text = "p"
                                                  End Sub)
        pickKeys(Function(editor) editor.cmdCustomKeys1, Sub(dialog)
                                                            dialog.radioScript.Checked = True
                                                            dialog.txtCode.Text = "WScript.Echo 1"
                                                        End Sub)
        ' Waiting until the custom key box is filled shows that the script from the new-hotkey
        ' dialog has reached the editor.
        Assert.True(server.Eventually(Function() server.Ui(Function() Application.OpenForms.OfType(Of frmMediaKeys)().First().txtCustom1.Text <> "")))
        ' A script appears in the editor as "SCRIPT", not as its code. The name typed here is read
        ' only after Done is pressed.
        Assert.Equal("SCRIPT", server.WithDialog(Of frmMediaKeys, String)(Function(editor)
                                                                              editor.txtHotkeyName1.Text = "Run"
                                                                              Dim shown As String = editor.txtCustom1.Text
                                                                              editor.cmdDone.PerformClick()
                                                                              Return shown
                                                                          End Function))
        Dim player As HashMap = CType(getSettingsForKey("ProgramKeys")("player"), HashMap)
        Assert.Equal("Control+p", player("PLAYPAUSE"))
        ' Scripts are stored with the "VBSCRIPT:" prefix ahead of their code, and the entry is
        ' marked with TYPE "MEDIA".
        Assert.Equal("VBSCRIPT:WScript.Echo 1", player("MEDIACUSTOMKEY1"))
        Assert.Equal("Run", player("MEDIACUSTOMKEYNAME1"))
        Assert.Equal("MEDIA", player("TYPE"))

        server.StartCall("cmdShowMediaKeys_Click", Nothing, EventArgs.Empty)
        ' Reopening the editor for the same program must show the saved keys, the script marker
        ' and the name again. Cancel closes it without saving.
        Assert.Equal("Control+p|SCRIPT|Run", server.WithDialog(Of frmMediaKeys, String)(Function(editor)
                                                                                             Dim shown As String = editor.txtPlayHotkey.Text & "|" & editor.txtCustom1.Text & "|" & editor.txtHotkeyName1.Text
                                                                                             editor.cmdCancel.PerformClick()
                                                                                             Return shown
                                                                                         End Function))
    End Sub

    Private Sub pickKeys(ByVal button As Func(Of frmMediaKeys, Button), ByVal fill As Action(Of frmNewHotkey))
        server.InDialog(Of frmMediaKeys)(Sub(editor)
                                             ' The button's tab is brought to the front before the
                                             ' click, which is queued so the new-hotkey dialog
                                             ' opens after this callback returns.
                                             editor.TabControl1.SelectedTab = CType(button(editor).Parent, TabPage)
                                             editor.BeginInvoke(New Action(AddressOf button(editor).PerformClick))
                                         End Sub)
        server.InDialog(Of frmNewHotkey)(Sub(dialog)
                                             fill(dialog)
                                             dialog.cmdOK.PerformClick()
                                         End Sub)
    End Sub

    <Fact>
    Public Sub MediaAndWebEditorsAddAndRemovePrograms()
        server.CloseDialogs()
        Dim programs As New HashMap
        ' "player" is a media remote and "browser" a web remote, so each editor has one program to
        ' remove.
        programs.setValue("player", setSettingForMediaApp("player", "space", "", "", "", "", "", "", "", False, "/opt/player.exe", "Player"))
        programs.setValue("browser", setSettingForWebApp("browser", "", "", "Alt+Left", "", "", "", "", "", "", "", "/opt/browser.exe", "Browser"))
        saveSettingsForKey("ProgramKeys", programs)
        Dim folder As String = Path.Combine(server.DataDir, "editors")
        Directory.CreateDirectory(folder)
        Dim unnamed As String = Path.Combine(folder, "unnamed.exe")
        ' A text file renamed as an exe has no version description, so adding it should fail with
        ' an error message.
        File.WriteAllText(unnamed, "no version description")
        Dim tuner As String = Path.Combine(folder, "tuner.exe")
        ' A copy of the test host's executable gives the editor a file with a readable
        ' description, "TallaTor".
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TallaTor.exe"), tuner, True)
        Dim mediaEditor As Func(Of FileDialog) = Function() Application.OpenForms.OfType(Of frmMediaKeys)().First().OpenFileDialog1

        appChange("player", "Player")
        server.StartCall("cmdShowMediaKeys_Click", Nothing, EventArgs.Empty)
        server.InDialog(Of frmMediaKeys)(Sub(editor)
                                             ' GroupBox2 is made visible so its program list and
                                             ' buttons can be used. Player is removed before Add
                                             ' is queued.
                                             editor.GroupBox2.Visible = True
                                             editor.listPrograms.SelectedItem = "Player"
                                             editor.cmdRemove.PerformClick()
                                             editor.BeginInvoke(New Action(AddressOf editor.cmdAdd.PerformClick))
                                         End Sub)
        pickFile(mediaEditor, unnamed)
        Assert.Equal("Error getting application name", server.AnswerMessageBox(DialogResult.OK))
        server.InDialog(Of frmMediaKeys)(Sub(editor) editor.BeginInvoke(New Action(AddressOf editor.cmdAdd.PerformClick)))
        pickFile(mediaEditor, tuner)
        ' After the failed and the successful add, the list holds only the new program, because
        ' Player was removed.
        Assert.Equal({"TallaTor"}, server.WithDialog(Of frmMediaKeys, String())(Function(editor)
                                                                                    Dim listed As String() = editor.listPrograms.Items.Cast(Of Object)().Select(Function(item) CStr(item)).ToArray()
                                                                                    editor.cmdDone.PerformClick()
                                                                                    Return listed
                                                                                End Function))
        Dim saved As HashMap = getSettingsForKey("ProgramKeys")
        Assert.False(saved.ContainsKey("player"))
        ' The file that failed leaves no entry, while the added program is stored under the key
        ' GetFileNameFromPath gives for it, with its description.
        Assert.False(saved.ContainsKey(GetFileNameFromPath(unnamed, True)))
        Assert.Equal("TallaTor", CType(saved(GetFileNameFromPath(tuner, True)), HashMap)("DESCRIPTION"))

        appChange("browser", "Browser")
        server.StartCall("cmdShowWebKeys_Click", Nothing, EventArgs.Empty)
        server.InDialog(Of frmWebKeys)(Sub(editor)
                                           editor.GroupBox2.Visible = True
                                           editor.cmbPrograms.SelectedItem = "Browser"
                                           editor.cmdRemove.PerformClick()
                                           editor.BeginInvoke(New Action(AddressOf editor.cmdAdd.PerformClick))
                                       End Sub)
        pickFile(Function() Application.OpenForms.OfType(Of frmWebKeys)().First().OpenFileDialog1, unnamed)
        server.AnswerMessageBox(DialogResult.OK)
        server.InDialog(Of frmWebKeys)(Sub(editor) editor.cmdDone.PerformClick())
        saved = getSettingsForKey("ProgramKeys")
        Assert.False(saved.ContainsKey("browser"))
        Assert.False(saved.ContainsKey(GetFileNameFromPath(unnamed, True)))
        ' The web editor refuses the same file and removes the browser, while the program added
        ' through the media editor stays saved.
        Assert.True(saved.ContainsKey(GetFileNameFromPath(tuner, True)))
    End Sub

    ''' <summary>
    ''' Types a file's path into the open file dialog that a click opened and presses Open.
    ''' </summary>
    Private Sub pickFile(ByVal chooser As Func(Of FileDialog), ByVal fileName As String)
        ' The open-file window is waited on under the name "DialogForm". Its file name box and
        ' Open button are private fields of FileDialog, reached by reflection on the component
        ' that chooser returns.
        server.WithDialog(Of Form, Boolean)(Function(dialog)
                                                Dim part = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(chooser())
                                                CType(part("fileNameComboBox"), ComboBox).Text = fileName
                                                CType(part("openSaveButton"), Button).PerformClick()
                                                Return True
                                            End Function, "DialogForm")
    End Sub

    <Fact>
    Public Sub NewHotKeyDialogRefusesAnEmptyKeyAndAnEmptyScript()
        server.CloseDialogs()
        ' The dialog is opened through BeginInvoke on the main form, so this UI call returns while
        ' the modal dialog runs.
        server.Ui(Sub() server.Form.BeginInvoke(New Action(Sub() Call New frmNewHotkey().ShowDialog())))
        ' OK is queued rather than clicked directly, because the message box it raises would
        ' otherwise block the dialog callback.
        Dim pressOK As Func(Of frmNewHotkey, Boolean) = Function(dialog)
                                                            dialog.BeginInvoke(New Action(AddressOf dialog.cmdOK.PerformClick))
                                                            Return True
                                                        End Function
        server.WithDialog(Of frmNewHotkey, Boolean)(Function(dialog)
                                                        dialog.radioKeyboard.Checked = True
                                                        Return pressOK(dialog)
                                                    End Function)
        Assert.Equal("Please enter a key", server.AnswerMessageBox(DialogResult.OK))
        server.WithDialog(Of frmNewHotkey, Boolean)(Function(dialog)
                                                        dialog.radioScript.Checked = True
                                                        Return pressOK(dialog)
                                                    End Function)
        Assert.Equal("Please enter a script", server.AnswerMessageBox(DialogResult.OK))
        ' Cancel after two refused attempts must still close the dialog with its canceled flag
        ' set.
        Assert.True(server.WithDialog(Of frmNewHotkey, Boolean)(Function(dialog)
                                                                    dialog.cmdCancel.PerformClick()
                                                                    Return dialog.canceled
                                                                End Function))
    End Sub

    <Fact>
    Public Sub ProgramSetupPublishesDownloadsActivatesAndRemovesARemote()
        server.CloseDialogs()
        Dim programs As New HashMap
        programs.setValue("player", setSettingForMediaApp("player", "space", "", "", "", "", "", "", "", False, "/opt/player.exe", "Player"))
        saveSettingsForKey("ProgramKeys", programs)
        ' An empty managed map ensures the remote found later comes from the download and not from
        ' an earlier test.
        saveSettingsForKey("ProgramKeysManaged", New HashMap)

        server.Press(Function() server.Form.cmdProgramSetup)
        server.InDialog(Of frmProgramList)(Sub(setup)
                                               setup.listPrograms.SelectedItem = "Player"
                                               setup.BeginInvoke(New Action(AddressOf setup.cmdShare.PerformClick))
                                           End Sub)
        ' Sharing asks for confirmation, and Yes lets it go ahead. The product ID is stored under
        ' "PID" some time after Done, so the test waits for it.
        server.AnswerMessageBox(DialogResult.Yes)
        server.InDialog(Of frmProgramList)(Sub(setup)
                                               setup.cmdDone.PerformClick()
                                           End Sub)
        Assert.True(server.Eventually(Function() CType(getSettingsForKey("ProgramKeys")("player"), HashMap).ContainsKey("PID")))
        Dim productID As String = CStr(CType(getSettingsForKey("ProgramKeys")("player"), HashMap)("PID"))
        Assert.Matches("^[0-9]+$", productID)

        ' Shift+Add with the product ID downloads the remote into the managed list, turned on.
        checkForNewRemotes(productID)
        Dim downloaded As HashMap = CType(getSettingsForKey("ProgramKeysManaged")("player"), HashMap)
        Assert.Equal("space", downloaded("PLAYPAUSE"))
        Assert.True(CBool(downloaded("Active")))

        server.Press(Function() server.Form.cmdProgramSetup)
        server.InDialog(Of frmProgramList)(Sub(setup)
                                               ' The downloaded remote is the first item in the
                                               ' managed list and shows as checked.
                                               Assert.True(setup.listProgramsManaged.GetItemChecked(0))
                                               ' The selected remote is turned off.
                                               setup.listProgramsManaged.SelectedIndex = 0
                                               setup.listProgramsManaged.SetItemChecked(0, False)
                                               setup.listPrograms.SelectedItem = "Player"
                                               setup.BeginInvoke(New Action(AddressOf setup.cmdRemove.PerformClick))
                                           End Sub)
        ' Yes confirms removing Player. After Done, the entry must leave ProgramKeys, and the
        ' unchecked managed remote must be saved with Active False.
        server.AnswerMessageBox(DialogResult.Yes)
        server.InDialog(Of frmProgramList)(Sub(setup)
                                               setup.cmdDone.PerformClick()
                                           End Sub)
        Assert.True(server.Eventually(Function() Not getSettingsForKey("ProgramKeys").ContainsKey("player")))
        Assert.False(CBool(CType(getSettingsForKey("ProgramKeysManaged")("player"), HashMap)("Active")))
    End Sub

    <Fact>
    Public Sub UnreachableServerGivesAnEmptyAnswer()
        ' No server listens on port 1, so the request fails, and HTTPSend is expected to return an
        ' empty string instead of throwing.
        Assert.Equal("", HTTPSend("https://localhost:1/serverapp/", "MOD=CHECK_SERVER_VERSION&OSTypeID=1"))
    End Sub
End Class
