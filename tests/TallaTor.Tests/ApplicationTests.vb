''' <summary>
''' Checks the program launcher, clipboard sharing and the notice shown when the foreground program
''' changes, driving the running server through its main form and a TestClient. Every test shares
''' the single ServerFixture of the "server" collection. A test that changes the form's settings
''' therefore puts them back before it ends, as the launcher test does in its Finally block.
''' </summary>
<Collection("server")>
Public Class ApplicationTests
    Private ReadOnly server As ServerFixture

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    <Fact>
    Public Sub LauncherListsProgramsWithIconsAndRunsTheChosenOne()
        Dim launcher As String = Path.Combine(server.DataDir, "launcher")
        Dim script As String = server.MarkerProgram(launcher, "marker.exe")
        ' Copying the test host's own executable gives one launcher entry an icon and leaves the
        ' marker program without one.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TallaTor.exe"), Path.Combine(launcher, "Iconic.exe"))
        server.Ui(Sub()
                      server.Form.txtApplicationDir.Text = launcher
                      server.Form.radioUseApplicationsFromDir.Checked = True
                      server.Form.btnApply.PerformClick()
                  End Sub)
        Try
            Using client As TestClient = server.Connected()
                client.Send("APPLIST")
                ' APPICON carries every entry in field 1. Rows are split on ChrW(29) and each
                ' row's fields on ChrW(31): a name, an identifier that RUNPROGRAM takes back, and
                ' a Base64 image.
                Dim rows As String()() = client.Expect("APPICON")(1).Split(ChrW(29)).Select(Function(row) row.Split(ChrW(31))).ToArray()
                Assert.Equal({"Iconic", "marker"}, rows.Select(Function(row) row(0)))
                Using icon As Image = Image.FromStream(New MemoryStream(Convert.FromBase64String(rows(0)(2))))
                    Assert.Equal(New Size(64, 64), icon.Size)
                End Using
                ' The marker entry has no icon, so its third field is empty instead of holding an
                ' image.
                Assert.Equal("", rows(1)(2))

                client.Send("RUNPROGRAM", rows(1)(1))
                Assert.True(server.HasRun(script))
            End Using
        Finally
            ' Switching back to pinned applications runs even when an assertion above fails, so
            ' later tests see the default launcher.
            server.Ui(Sub()
                          server.Form.radioUsePinnedApplications.PerformClick()
                          server.Form.radioUsePinnedApplications.Checked = True
                          server.Form.btnApply.PerformClick()
                      End Sub)
        End Try
        Assert.Equal("", TallaTor.My.MySettings.Default.UseApplicationDir)
    End Sub

    <Fact>
    Public Sub ClipboardIsSharedBothWaysWhileSharingIsOn()
        Using client As TestClient = server.Connected()
            client.Send("CLIPBOARD", "from the phone")
            ' The KEY command acts as a barrier: once its event reaches the helper, the CLIPBOARD
            ' command sent before it is taken as handled, so the clipboard can be read.
            client.Send("KEY", "x", "")
            server.Helper.NextEvent()
            Assert.Equal("from the phone", server.Ui(Function() Clipboard.GetText()))

            client.Send("OPTION", "CLIPBOARDSYNC", "1")
            server.Ui(Sub() Clipboard.SetText("copied here"))
            Assert.Equal("copied here", client.Expect("CLIPBOARD")(1))

            client.Send("OPTION", "CLIPBOARDSYNC", "0")
            server.Ui(Sub() Clipboard.SetText("not shared"))
            ' With sharing off, the test expects no CLIPBOARD message within 2.5 seconds.
            Assert.Null(client.Expect("CLIPBOARD", 2500))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramChangeReachesTheClientWithANotificationThatCloses()
        Using client As TestClient = server.Connected()
            server.CallForm("applicationManager_gotAppChange", 7, "editor", "Text Editor", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TallaTor.exe"))
            ' Field 3 is "2" because this program has no remote. RemotesTests expects "0" for a
            ' media remote and "1" for an active web remote.
            Assert.Equal({"APPCHANGE", "editor", "Text Editor", "2", ""}, client.Expect("APPCHANGE"))
            Assert.True(server.Ui(Function() TallaTor.My.MyProject.Forms.frmApplicationNotification.Visible))
            ' The notification must have hidden itself within the four seconds slept here.
            Thread.Sleep(4000)
            Assert.False(server.Ui(Function() Application.OpenForms.OfType(Of frmApplicationNotification)().Any(Function(f) f.Visible)))
        End Using
    End Sub
End Class
