''' <summary>
''' Sends a key string as frmNewHotkey writes it, such as "Control+Alt+F4" or "Win+d", to the input
''' helper as one key with its modifiers.
''' </summary>
Public Class KeyboardController

    ''' <summary>
    ''' The key goes out upper case ("F4", "Escape" become F4, ESCAPE), a single character lower
    ''' case, and the modifiers as CTRL, ALT, SHIFT and OPT (the Windows key) joined by "+" in the
    ''' order given. Click, Minimize and Maximize do what they name.
    ''' </summary>
    Public Shared Sub sendFormattedKeys(ByVal keyString As String)
        If keyString Is Nothing OrElse keyString = "" Then Return
        Dim key As String = ""
        Dim modifiers As String = ""
        parseFormattedKeys(keyString, key, modifiers)
        Select Case key
            Case "CLICK"
                ServiceConnection.moveMouseService(Win32.MOUSEEVENTF_LEFTDOWN, 0, 0, 0, modifiers)
                ServiceConnection.moveMouseService(Win32.MOUSEEVENTF_LEFTUP, 0, 0, 0, modifiers)
            Case "MINIMIZE"
                ServiceConnection.keyPressService("DOWN", "OPT", My.Settings.NonUSKeyboard)
            Case "MAXIMIZE"
                ServiceConnection.keyPressService("UP", "OPT", My.Settings.NonUSKeyboard)
            Case Else
                ServiceConnection.keyPressService(key, modifiers, My.Settings.NonUSKeyboard)
        End Select
    End Sub

    ''' <summary>
    ''' The key is the text after the last "+"; a trailing "++" means the plus key itself. For
    ''' example "Control+Shift+Escape" gives ESCAPE and CTRL+SHIFT.
    ''' </summary>
    Private Shared Sub parseFormattedKeys(ByVal keyString As String, ByRef key As String, ByRef modifiers As String)
        Dim parts() As String = keyString.Split("+"c)
        Dim lastModifier As Integer = parts.Length - 2
        key = parts(parts.Length - 1).Trim()
        If key = "" AndAlso parts.Length > 1 Then
            key = "+"
            lastModifier = parts.Length - 3
        End If
        If key.Length = 1 Then
            key = key.ToLower()
        Else
            key = key.ToUpper()
        End If

        modifiers = ""
        For i As Integer = 0 To lastModifier
            Dim modifier As String = ""
            Select Case parts(i).Trim().ToUpper()
                Case "CONTROL", "CTRL"
                    modifier = "CTRL"
                Case "ALT"
                    modifier = "ALT"
                Case "SHIFT"
                    modifier = "SHIFT"
                Case "WIN"
                    modifier = "OPT"
            End Select
            If modifier <> "" Then
                If modifiers <> "" Then modifiers = modifiers & "+"
                modifiers = modifiers & modifier
            End If
        Next
    End Sub
End Class
