''' <summary>
''' Checks how the server turns pointer, scroll, button and key commands into input events, using
''' the speed settings on the main form. setSpeeds changes the touch and air Y speeds and fixes the
''' other sliders at known values before applying, so the numbers expected in each test can be
''' worked out from them. The settings are shared with the other server tests, so each test sets
''' what it needs first.
''' </summary>
<Collection("server")>
Public Class PointerKeyboardTests
    Private ReadOnly server As ServerFixture

    Public Sub New(ByVal fixture As ServerFixture)
        server = fixture
    End Sub

    ''' <summary>
    ''' Acceleration and air X stay at 5, scroll X at 5 and scroll Y at 2. These values give the
    ''' scroll amounts expected below.
    ''' </summary>
    Private Sub setSpeeds(ByVal touchSpeed As Integer, ByVal airY As Integer)
        server.Ui(Sub()
                      server.Form.trackPointerSpeedTouch.Value = touchSpeed
                      server.Form.trackAccelerationTouch.Value = 5
                      server.Form.trackPointerSpeedAirX.Value = 5
                      server.Form.trackPointerSpeedAirY.Value = airY
                      server.Form.trackScrollXSpeed.Value = 5
                      server.Form.trackScrollYSpeed.Value = 2
                      server.Form.btnApply.PerformClick()
                  End Sub)
    End Sub

    <Fact>
    Public Sub MoveFollowsTheTouchSpeedAndAcceleratesFastMoves()
        setSpeeds(5, 5)
        Using client As TestClient = server.Connected()
            client.Send("MOVE", "2", "-1")
            ' At touch speed 5 a small move of (2, -1) goes out unchanged.
            Assert.Equal("MOUSE_EVENT|1|2|-1|0|", server.Helper.NextEvent())
            client.Send("MOVE", "10", "0")
            ' A larger move of (10, 0) is expected as 15, one and a half times the input, showing
            ' that fast moves are accelerated.
            Assert.Equal("MOUSE_EVENT|1|15|0|0|", server.Helper.NextEvent())
            setSpeeds(10, 5)
            client.Send("MOVE", "2", "-1")
            ' Doubling the touch speed to 10 doubles the small move to (4, -2).
            Assert.Equal("MOUSE_EVENT|1|4|-2|0|", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub AirMoveAndScrollFollowTheirOwnSettings()
        setSpeeds(5, 10)
        Using client As TestClient = server.Connected()
            client.Send("AIRMOVE", "2", "2")
            ' Air moves use their own speeds: with air X at 5 and air Y at 10, (2, 2) becomes (2,
            ' 4).
            Assert.Equal("MOUSE_EVENT|1|2|4|0|", server.Helper.NextEvent())
            client.Send("SCROLL", "1", "3")
            ' SCROLL 1, 3 gives two events. Their amounts, 6 and 5, equal 3 times the Y speed of 2
            ' and 1 times the X speed of 5.
            Assert.Equal("MOUSE_EVENT|2048|0|0|6|", server.Helper.NextEvent())
            Assert.Equal("MOUSE_EVENT|4096|0|0|5|", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub ButtonsPressAndRelease()
        Using client As TestClient = server.Connected()
            client.Send("CLICK", "RIGHT")
            Assert.Equal("MOUSE_EVENT|8|0|0|0|", server.Helper.NextEvent())
            Assert.Equal("MOUSE_EVENT|16|0|0|0|", server.Helper.NextEvent())
            client.Send("MOUSEDOWN", "LEFT")
            client.Send("MOUSEUP", "LEFT")
            Assert.Equal("MOUSE_EVENT|2|0|0|0|", server.Helper.NextEvent())
            Assert.Equal("MOUSE_EVENT|4|0|0|0|", server.Helper.NextEvent())
            ' The middle button only works when the setting allows it.
            client.Send("CLICK", "MIDDLE")
            ' With the setting off, a middle click is expected to produce no event within a
            ' second.
            Assert.Null(server.Helper.NextEvent(1000))
            TallaTor.My.MySettings.Default.EnableMiddleMouseButton = True
            client.Send("CLICK", "MIDDLE")
            Assert.Equal("MOUSE_EVENT|32|0|0|0|", server.Helper.NextEvent())
            Assert.Equal("MOUSE_EVENT|64|0|0|0|", server.Helper.NextEvent())
        End Using
        ' The middle-button setting is turned off again so later tests start with it off.
        TallaTor.My.MySettings.Default.EnableMiddleMouseButton = False
    End Sub

    <Fact>
    Public Sub AnInputHelperThatSendsAndLeavesIsDropped()
        Using client As TestClient = server.Connected()
            ' A second connection to port 9999 stands for another input helper and raises the
            ' service connection count to 2.
            Using other As New Net.Sockets.TcpClient("127.0.0.1", 9999)
                Assert.True(server.Eventually(Function() getServiceConnectionCount() = 2))
                other.GetStream().Write({65}, 0, 1)
                Thread.Sleep(300)
            End Using
            ' After it sends one byte and closes, the count must fall back to 1. The remaining
            ' connection must still deliver key events.
            Assert.True(server.Eventually(Function() getServiceConnectionCount() = 1))
            client.Send("KEY", "q", "")
            Assert.Equal("KEY_EVENT|q||0", server.Helper.NextEvent())
        End Using
    End Sub

    <Fact>
    Public Sub KeysGoOutWithModifiersAndTheNonUSKeyboardFlag()
        Using client As TestClient = server.Connected()
            client.Send("KEY", "a", "CTRL")
            Assert.Equal("KEY_EVENT|a|CTRL|0", server.Helper.NextEvent())
            ' The menu item toggles the NonUSKeyboard setting, and key events then end in "1"
            ' instead of "0".
            server.Ui(Sub() server.Form.mnuNonUSKeyboard.PerformClick())
            Try
                Assert.True(TallaTor.My.MySettings.Default.NonUSKeyboard)
                client.Send("KEY", "b", "ALT+SHIFT")
                Assert.Equal("KEY_EVENT|b|ALT+SHIFT|1", server.Helper.NextEvent())
            Finally
                ' Clicking the menu item again restores the setting for later tests, even when an
                ' assertion fails.
                server.Ui(Sub() server.Form.mnuNonUSKeyboard.PerformClick())
            End Try
        End Using
    End Sub
End Class
