''' <summary>
''' Checks how gestures, hot keys and tablet pen samples become input events. saveHotkeys replaces
''' the stored FunctionKeys map with the given entries, keyed by their "Tag" value. hotkey builds
''' each entry with setSettingForHotkey and adds that tag. Every test saves its own map first, so
''' mappings left by an earlier test do not leak in. Events are read one at a time from
''' server.Helper in the order the server produced them.
''' </summary>
<Collection("server")>
Public Class GestureTabletTests
    Private ReadOnly server As ServerFixture

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    ''' <summary>
    ''' Called with no entries, this saves an empty map, which leaves every gesture on its built-in
    ''' default.
    ''' </summary>
    Private Sub saveHotkeys(ByVal ParamArray entries() As HashMap)
        Dim functionKeys As New HashMap
        For Each entry As HashMap In entries
            functionKeys.setValue(entry("Tag"), entry)
        Next
        saveSettingsForKey("FunctionKeys", functionKeys)
    End Sub

    Private Function hotkey(ByVal tag As String, ByVal data As String, Optional ByVal isProgram As Boolean = False) As HashMap
        ' The lower-cased tag is passed as the third argument and the isProgram flag is passed
        ' through unchanged.
        Dim entry As HashMap = setSettingForHotkey(tag, data, tag.ToLower(), isProgram)
        entry.setValue("Tag", tag)
        Return entry
    End Function

    <Fact>
    Public Sub UnmappedGesturesUseTheBuiltInDefaults()
        saveHotkeys()
        Using client As TestClient = server.Connected()
            client.Send("GESTURE", "FOURFINGERSWIPELEFT")
            ' With nothing mapped, a four-finger left swipe is expected to give TAB with ALT, and
            ' a four-finger spread gives d with OPT.
            Assert.Equal("KEY_EVENT|TAB|ALT|0", server.Helper.NextEvent())
            client.Send("GESTURE", "FOURFINGERSPREAD")
            Assert.Equal("KEY_EVENT|d|OPT|0", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub HotKeySetupScreenMapsAGestureThatTheClientIsOffered()
        saveHotkeys()
        server.Press(Function() server.Form.cmdShowHotkeys)
        server.InDialog(Of frmHotKeys)(Sub(screen)
                                           ' The hot key screen's "Keys..." buttons are told apart
                                           ' by Tag, and row 6 is the one used. The click is
                                           ' queued with BeginInvoke because it opens a modal
                                           ' dialog, which would otherwise block this callback.
                                           Dim keysButton As Button = screen.Controls.OfType(Of Button)().First(Function(b) b.Text = "Keys..." AndAlso CInt(b.Tag) = 6)
                                           screen.BeginInvoke(New Action(AddressOf keysButton.PerformClick))
                                       End Sub)
        server.InDialog(Of frmNewHotkey)(Sub(dialog)
                                             dialog.radioKeyboard.Checked = True
                                             dialog.chkCtrl.Checked = True
                                             dialog.cmbKeys.Text = "C"
                                             dialog.cmdOK.PerformClick()
                                         End Sub)
        ' rowData is private to frmHotKeys, so it is read by reflection. The wait lasts until row
        ' 6 holds the chosen keys, meaning the new-hotkey dialog's result has been stored before
        ' OK is pressed.
        Dim rowData As Reflection.FieldInfo = GetType(frmHotKeys).GetField("rowData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Assert.True(server.Eventually(Function() server.Ui(Function() CType(rowData.GetValue(Application.OpenForms.OfType(Of frmHotKeys)().First()), String())(6) <> "")))
        server.InDialog(Of frmHotKeys)(Sub(screen)
                                           screen.cmdOK.PerformClick()
                                       End Sub)

        Using client As New TestClient(ServerFixture.PORT)
            ' The fresh client connects only after no clients remain, so its CONNECT yields a
            ' HOTKEYS list built from the settings just saved.
            server.WaitForNoClients()
            client.Send("CONNECT", "", "4", "1")
            ' Field 1 pairs the key text with its gesture name, separated by ChrW(31), which shows
            ' that row 6 maps to FOURFINGERSWIPEUP.
            Assert.Equal("Control+C" & ChrW(31) & "FOURFINGERSWIPEUP", client.Expect("HOTKEYS")(1))
            client.Send("GESTURE", "FOURFINGERSWIPEUP")
            ' The stored "Control+C" goes out as lower-case c with the CTRL modifier.
            Assert.Equal("KEY_EVENT|c|CTRL|0", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub HotKeyStringsGoOutAsOneKeyWithModifiersOrDoWhatTheyName()
        ' Each mapping shows one kind of string: keys joined with "+" become one key with
        ' modifiers, while "Click" and "Minimize" name an action.
        saveHotkeys(hotkey("THREEFINGERPINCH", "Control+Shift+Escape"), hotkey("THREEFINGERSPREAD", "Click"), hotkey("TWOFINGERDOUBLETAP", "Minimize"))
        Using client As TestClient = server.Connected()
            client.Send("GESTURE", "THREEFINGERPINCH")
            ' The last part of "Control+Shift+Escape" is the key, and the parts before it become
            ' the CTRL+SHIFT modifiers.
            Assert.Equal("KEY_EVENT|ESCAPE|CTRL+SHIFT|0", server.Helper.NextEvent())
            client.Send("GESTURE", "THREEFINGERSPREAD")
            ' "Click" produces two mouse events, a press followed by a release.
            Assert.Equal("MOUSE_EVENT|2|0|0|0|", server.Helper.NextEvent())
            Assert.Equal("MOUSE_EVENT|4|0|0|0|", server.Helper.NextEvent())
            client.Send("GESTURE", "TWOFINGERDOUBLETAP")
            ' "Minimize" is expected to go out as DOWN with OPT.
            Assert.Equal("KEY_EVENT|DOWN|OPT|0", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub GestureMappedToAProgramStartsIt()
        ' MarkerProgram creates a program in the data directory whose run server.HasRun can later
        ' detect.
        Dim program As String = server.MarkerProgram(server.DataDir, "gesture.sh")
        saveHotkeys(hotkey("FOURFINGERPINCH", program, True))
        Using client As TestClient = server.Connected()
            client.Send("GESTURE", "FOURFINGERPINCH")
            Assert.True(server.HasRun(program))
        End Using
    End Sub

    <Fact>
    Public Sub TabletWorkspaceOpensCentredAndCloses()
        Using client As TestClient = server.Connected()
            ' The arguments ask for a workspace half the screen wide, one high, with a 1.5
            ' height-to-width ratio. The later checks follow from these numbers: width at most
            ' half the screen, ratio between 1.49 and 1.51, and the centre within one pixel of the
            ' screen's centre.
            client.Send("TABLETWORKSPACE", "0.5", "1", "1.5", "1")
            client.Send("KEY", "x", "")
            ' Waiting for the KEY event ensures the TABLETWORKSPACE command before it has been
            ' handled before the window is inspected.
            server.Helper.NextEvent()
            Dim bounds As Rectangle = Screen.GetBounds(New Point(10, 10))
            Dim workspace As Rectangle = server.Ui(Function() If(TallaTor.My.MyProject.Forms.frmTabletWorkspace.Visible, TallaTor.My.MyProject.Forms.frmTabletWorkspace.Bounds, Rectangle.Empty))
            Assert.True(workspace.Width > 0)
            Assert.InRange(workspace.Height / workspace.Width, 1.49, 1.51)
            Assert.True(workspace.Width <= bounds.Width * 0.5 And workspace.Height <= bounds.Height)
            Assert.InRange(workspace.Left + workspace.Width / 2, bounds.Width / 2 - 1, bounds.Width / 2 + 1)
            Assert.InRange(workspace.Top + workspace.Height / 2, bounds.Height / 2 - 1, bounds.Height / 2 + 1)
            ' All-zero arguments close the workspace, so afterwards no visible frmTabletWorkspace
            ' may remain.
            client.Send("TABLETWORKSPACE", "0", "0", "0", "0")
            client.Send("KEY", "x", "")
            server.Helper.NextEvent()
            Assert.False(server.Ui(Function() Application.OpenForms.OfType(Of frmTabletWorkspace)().Any(Function(f) f.Visible)))
        End Using
    End Sub

    <Fact>
    Public Sub PenSamplesMovePressAndReleaseAndSideButtonSendsItsKeys()
        saveHotkeys(hotkey("SB2", "Control+z"))
        Using client As TestClient = server.Connected()
            ' Field 5 of a TABLET sample is the pressure and field 6 the buttons. A sample at
            ' pressure 0 only moves the pointer.
            client.Send("TABLET", "0", "0", "0.5", "0.5", "0", "0")
            Assert.StartsWith("MOUSE_EVENT|32769|", server.Helper.NextEvent())
            ' Pressure rising from 0 to 0.4 gives the press event. The next sample at the same
            ' pressure with a new position gives only a move.
            client.Send("TABLET", "0", "0", "0.5", "0.5", "0.4", "0")
            Assert.Equal("MOUSE_EVENT|2|0|0|0|", server.Helper.NextEvent())
            client.Send("TABLET", "0", "0", "0.6", "0.5", "0.4", "0")
            Assert.StartsWith("MOUSE_EVENT|32769|", server.Helper.NextEvent())
            ' A pressure of -1 ends the stroke with a release.
            client.Send("TABLET", "0", "0", "0.6", "0.5", "-1", "0")
            Assert.Equal("MOUSE_EVENT|4|0|0|0|", server.Helper.NextEvent())
            ' Side button 2 sends its keys once when pressed, not on every sample or on release.
            client.Send("TABLET", "0", "0", "0.6", "0.5", "0", "4")
            client.Send("TABLET", "0", "0", "0.6", "0.5", "0", "4")
            client.Send("TABLET", "0", "0", "0.6", "0.5", "0", "0")
            client.Send("TABLETEND")
            ' Every event arriving until 1.5 seconds pass without one is collected, so a repeated
            ' key would be counted rather than missed.
            Dim events As New List(Of String)
            Dim nextEvent As String = server.Helper.NextEvent(1500)
            While nextEvent IsNot Nothing
                events.Add(nextEvent)
                nextEvent = server.Helper.NextEvent(1500)
            End While
            Assert.Equal(1, events.Where(Function(e) e = "KEY_EVENT|z|CTRL|0").Count())
        End Using
    End Sub
End Class
