''' <summary>
''' Drives the settings window through the shared server fixture, always acting on the window's own
''' UI thread. It checks several behaviours: Apply saves settings and moves the server, Done and the
''' tray restore hide and show the window, and Reset, UAC access and update checks each ask through
''' message boxes. It also checks that Bonjour advertising follows its menu item. All tests share
''' one running window and its saved settings. Each test that changes the port, the password or
''' Bonjour puts it back in a Finally, and tests begin by waiting for earlier clients to leave or by
''' closing dialogs a failed test left open.
''' </summary>
<Collection("server")>
Public Class SettingsWindowTests
    Private ReadOnly server As ServerFixture

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    ''' <summary>
    ''' Sets both fields and presses Apply in one UI call, as a user typing and then clicking would.
    ''' </summary>
    Private Sub applyPortAndPassword(ByVal port As String, ByVal password As String)
        server.Ui(Sub()
                      server.Form.txtPort.Text = port
                      server.Form.txtPass.Text = password
                      server.Form.btnApply.PerformClick()
                  End Sub)
    End Sub

    <Fact>
    Public Sub ApplySavesTheSettingsAndMovesTheServer()
        ' Clients from earlier tests must be gone before the server moves to another port.
        server.WaitForNoClients()
        applyPortAndPassword("9111", "abc")
        Try
            server.Ui(Sub() server.Form.trackScrollYSpeed.Value = 3)
            ' A second Apply saves the scroll speed changed after the first.
            server.Ui(Sub() server.Form.btnApply.PerformClick())
            ' Reload reads the stored settings back, so these checks see what Apply saved, not
            ' only values held in memory.
            TallaTor.My.MySettings.Default.Reload()
            Assert.Equal(9111, TallaTor.My.MySettings.Default.ServerPort)
            Assert.Equal("abc", TallaTor.My.MySettings.Default.Pass)
            Assert.Equal(3, TallaTor.My.MySettings.Default.ScrollYSpeed)
            Using client As New TestClient(9111)
                client.Send("CONNECT", "abc", "4", "1")
                Assert.Equal("YES", client.Expect("CONNECTED")(1))
            End Using
            ' The default port stops listening once the server has moved.
            Assert.Throws(Of Net.Sockets.SocketException)(Function() New TestClient(ServerFixture.PORT))
        Finally
            server.WaitForNoClients()
            ' Puts back the default port and no password, which the other tests connect with.
            applyPortAndPassword(CStr(ServerFixture.PORT), "")
        End Try
    End Sub

    <Fact>
    Public Sub DoneHidesTheWindowAndTheTraysRestoreBringsItBack()
        server.Ui(Sub() server.Form.btnDone.PerformClick())
        Assert.False(server.Ui(Function() server.Form.Visible))
        ' The tray icon stays visible while the window is hidden; mnuName is its restore item.
        Assert.True(CType(server.FormField("_NotifyIcon1"), NotifyIcon).Visible)
        server.Ui(Sub() server.Form.mnuName.PerformClick())
        Assert.True(server.Ui(Function() server.Form.Visible And server.Form.WindowState = FormWindowState.Normal))
    End Sub

    <Fact>
    Public Sub ResetBringsTheDefaultsBackAfterAsking()
        ' A dialog left open by a failed test would otherwise be answered instead of the new one.
        server.CloseDialogs()
        server.Ui(Sub()
                      server.Form.trackAccelerationAir.Value = 9
                      server.Form.btnApply.PerformClick()
                  End Sub)
        ' Press returns at once, because the confirmation is modal and must be answered from this
        ' thread.
        server.Press(Function() server.Form.ResetSettingsToolStripMenuItem)
        server.AnswerMessageBox(DialogResult.No)
        ' Answering No keeps the value 9.
        Assert.Equal(9, TallaTor.My.MySettings.Default.PointerAccelerationAir)
        server.Press(Function() server.Form.ResetSettingsToolStripMenuItem)
        Assert.Contains("reset all settings", server.AnswerMessageBox(DialogResult.Yes))
        ' The reset runs after the box closes, so the check polls until the slider shows the
        ' default 5.
        Assert.True(server.Eventually(Function() server.Ui(Function() server.Form.trackAccelerationAir.Value) = 5))
        TallaTor.My.MySettings.Default.Reload()
        Assert.Equal(5, TallaTor.My.MySettings.Default.PointerAccelerationAir)
        Assert.Equal("0", TallaTor.My.MySettings.Default.UseIP)
        ' The server still accepts the saved password after a reset.
        Using client As TestClient = server.Connected()
        End Using
    End Sub

    <Fact>
    Public Sub VersionLabelShowsTheConnectionCountsAndTheUacStatusShows()
        Using client As TestClient = server.Connected()
            ' The first click shows the counts; with one client connected both labels read "1",
            ' and a second click hides them again.
            server.CallForm("lblVersion_Click", Nothing, EventArgs.Empty)
            Assert.True(server.Ui(Function() server.Form.lblConnectionCount.Visible And server.Form.Label2.Visible))
            Assert.Equal("1", server.Ui(Function() server.Form.lblConnectionCount.Text))
            Assert.Equal("1", server.Ui(Function() server.Form.Label2.Text))
            server.CallForm("lblVersion_Click", Nothing, EventArgs.Empty)
            Assert.False(server.Ui(Function() server.Form.lblConnectionCount.Visible))
        End Using
        Thread.Sleep(1500)
        Assert.True(server.Ui(Function() server.Form.lblUACStatus.Visible))
        Assert.Equal("Disabled", server.Ui(Function() server.Form.lblUACStatus.Text))
    End Sub

    <Fact>
    Public Sub DisablingUacAccessStopsAWatcherRunningAsAProcess()
        server.CloseDialogs()
        Dim watcherProgram As String = Path.Combine(server.DataDir, "Desktop Watcher")
        ' A copy of sleep named "Desktop Watcher" stands in a running watcher process for 60
        ' seconds.
        File.Copy("/bin/sleep", watcherProgram, True)
        Dim watcher As Process = Process.Start(watcherProgram, "60")
        Try
            ' Marked checked first, so the click asks to disable access rather than enable it.
            server.Ui(Sub() server.Form.mnuStartStopService.Checked = True)
            server.Press(Function() server.Form.mnuStartStopService)
            Assert.Contains("disable UAC access", server.AnswerMessageBox(DialogResult.Yes))
            Assert.Equal("UAC access has been disabled", server.AnswerMessageBox(DialogResult.OK))
            ' The watcher process has to end within 5 seconds of the disable.
            Assert.True(watcher.WaitForExit(5000))
        Finally
            ' Killed here when it is still running, so it does not outlive the test.
            If Not watcher.HasExited Then watcher.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesOffersANewerVersionOnceAndThenSaysUpToDate()
        server.CloseDialogs()
        ' An empty SkipUpdate lets the newer version be offered.
        TallaTor.My.MySettings.Default.SkipUpdate = ""
        server.Press(Function() server.Form.CheckForUpdatesToolStripMenuItem)
        Assert.Contains("1.2.0 is available", server.AnswerMessageBox(DialogResult.No))
        ' Answering No records 1.2.0 as skipped, so the next check reports no update.
        Assert.True(server.Eventually(Function() TallaTor.My.MySettings.Default.SkipUpdate = "1.2.0"))
        server.Press(Function() server.Form.CheckForUpdatesToolStripMenuItem)
        Assert.Equal("Your server is up to date", server.AnswerMessageBox(DialogResult.OK))
    End Sub

    <Fact>
    Public Sub BonjourAdvertisesTheServerWhileOn()
        Assert.True(TallaTor.My.MySettings.Default.BonjourEnabled)
        Assert.True(isAdvertised())
        ' The click turns Bonjour off; the Finally turns it back on for the other tests.
        server.Ui(Sub() server.Form.mnuBonjour.PerformClick())
        Try
            Assert.False(TallaTor.My.MySettings.Default.BonjourEnabled)
            Assert.False(isAdvertised())
        Finally
            server.Ui(Sub() server.Form.mnuBonjour.PerformClick())
        End Try
        Assert.True(isAdvertised())
    End Sub

    ''' <summary>
    ''' Asks over multicast DNS for _tallator._tcp instances and is true when one whose name begins
    ''' with this machine's name answers within 3 seconds.
    ''' </summary>
    Private Function isAdvertised() As Boolean
        Dim found As New ManualResetEvent(False)
        Using mdns As New Makaretu.Dns.MulticastService(), discovery As New Makaretu.Dns.ServiceDiscovery(mdns)
            AddHandler discovery.ServiceInstanceDiscovered, Sub(sender, e)
                                                                If e.ServiceInstanceName.ToString().StartsWith(Environment.MachineName) Then found.Set()
                                                            End Sub
            mdns.Start()
            discovery.QueryServiceInstances("_tallator._tcp")
            Return found.WaitOne(3000)
        End Using
    End Function
End Class
