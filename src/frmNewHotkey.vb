''' <summary>
''' A dialog for editing one hotkey binding, which is either a keyboard combination (modifier check
''' boxes plus a key name) or a script. setHotkeyData parses a stored string into the controls, and
''' getDataString and getDisplayText build a string back from them. The keyboard string joins
''' modifiers with "+" in the fixed order Control, Win, Alt, Shift, followed by the key, so what
''' getDataString returns can be parsed again by setHotkeyData. The caller reads canceled after the
''' dialog closes and decides whether to read the data.
''' </summary>
Public Class frmNewHotkey

    Public canceled As Boolean
    Private hotkeyIndex As Integer
    Private datasource As HashMap

    ''' <summary>
    ''' Nothing leaves the controls untouched. Boxes are only ever ticked here, never cleared, so a
    ''' fresh form is expected. Modifiers are found by searching for each word anywhere in the
    ''' string, not by position: "Control+Shift+F5" ticks Ctrl and Shift, and the key becomes "F5".
    ''' </summary>
    Public Sub setHotkeyData(ByVal data As String)
        If data Is Nothing Then
            Return
        End If

        Dim scriptCode As String = ""

        If Utils.stringIsCode(data, scriptCode) Then
            radioScript.Checked = True
            txtCode.Text = scriptCode
        Else
            radioKeyboard.Checked = True
            If data.IndexOf("Control") >= 0 Then
                chkCtrl.Checked = True
            End If
            If data.IndexOf("Win") >= 0 Then
                chkWin.Checked = True
            End If
            If data.IndexOf("Alt") >= 0 Then
                chkAlt.Checked = True
            End If
            If data.IndexOf("Shift") >= 0 Then
                chkShift.Checked = True
            End If
            Dim splitKeys() As String
            ' Split returns at least one element, so a string without "+", such as "Enter",
            ' becomes the key as a whole.
            splitKeys = data.Split("+"c)
            If UBound(splitKeys) >= 0 Then
                cmbKeys.Text = splitKeys(splitKeys.Length - 1)
            End If
        End If
    End Sub

    Private Sub frmNewHotkey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Populate the combobox
        cmbKeys.Items.Add("Enter")
        ' cmbKeys.Text is also set directly by setHotkeyData, so a stored key name does not have
        ' to appear in this list.
        cmbKeys.Items.Add("Delete")
        cmbKeys.Items.Add("Backspace")
        cmbKeys.Items.Add("Escape")
        cmbKeys.Items.Add("Tab")
        cmbKeys.Items.Add("Space")
        cmbKeys.Items.Add("Left")
        cmbKeys.Items.Add("Right")
        cmbKeys.Items.Add("Up")
        cmbKeys.Items.Add("Down")
        cmbKeys.Items.Add("Home")
        cmbKeys.Items.Add("End")
        cmbKeys.Items.Add("PgUp")
        cmbKeys.Items.Add("PgDn")
        cmbKeys.Items.Add("End")
        cmbKeys.Items.Add("F1")
        cmbKeys.Items.Add("F2")
        cmbKeys.Items.Add("F3")
        cmbKeys.Items.Add("F4")
        cmbKeys.Items.Add("F5")
        cmbKeys.Items.Add("F6")
        cmbKeys.Items.Add("F7")
        cmbKeys.Items.Add("F8")
        cmbKeys.Items.Add("F9")
        cmbKeys.Items.Add("F10")
        cmbKeys.Items.Add("F11")
        cmbKeys.Items.Add("F12")
        cmbKeys.Items.Add("Click")
        cmbKeys.Items.Add("Minimize")
        cmbKeys.Items.Add("Maximize")
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim hasInput As Boolean = False

        ' If neither radio button is checked, hasInput stays False and the dialog stays open
        ' without a message.
        If radioKeyboard.Checked Then
            If Not cmbKeys.Text = "" Then
                hasInput = True
                cmbKeys.Focus()
            Else
                MsgBox("Please enter a key")
            End If
        ElseIf radioScript.Checked Then
            If Not txtCode.Text = "" Then
                hasInput = True
                txtCode.Focus()
            Else
                MsgBox("Please enter a script")
            End If
        End If

        ' The dialog closes, with canceled False, only when the chosen mode has non-empty input;
        ' otherwise it stays open.
        If hasInput Then
            canceled = False
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing a dialog shown with ShowDialog does not dispose it, so the caller can still read
        ' canceled and the data. (Mono leaves the caller disabled after a dialog that only hides.)
        canceled = True
        Me.Close()
    End Sub

    Private Sub saveHotKey()
        Dim uh As String = hotkeyIndex.ToString
    End Sub

    ''' <summary>
    ''' The index is only stored on the form; nothing here uses it to choose which binding is
    ''' edited.
    ''' </summary>
    Public Sub setHotkeyIndex(ByVal index As Integer)
        hotkeyIndex = index
        Dim uh As String = hotkeyIndex.ToString
    End Sub

    ''' <summary>
    ''' A "+" is added only between names, never at the start or end: ticking Ctrl and Shift gives
    ''' "Control+Shift", and ticking nothing gives "".
    ''' </summary>
    Private Function getModifierString() As String
        Dim output As String = ""

        If chkCtrl.Checked Then
            If Not output = "" Then
                output = output & "+"
            End If
            output = output & "Control"
        End If

        If chkWin.Checked Then
            If Not output = "" Then
                output = output & "+"
            End If
            output = output & "Win"
        End If

        If chkAlt.Checked Then
            If Not output = "" Then
                output = output & "+"
            End If
            output = output & "Alt"
        End If

        If chkShift.Checked Then
            If Not output = "" Then
                output = output & "+"
            End If
            output = output & "Shift"
        End If

        Return output
    End Function

    ''' <summary>
    ''' In keyboard mode the "+" before the key is added only when there are modifiers: Alt with F4
    ''' gives "Alt+F4", and F4 alone gives "F4". In script mode only SCRIPT_DISPLAY_TAG is returned,
    ''' never the code.
    ''' </summary>
    Public Function getDisplayText() As String
        Dim displayText As String = ""

        If radioKeyboard.Checked Then
            displayText = getModifierString()
            If Not displayText = "" Then
                displayText = displayText & "+"
            End If
            displayText = displayText & cmbKeys.Text
        ElseIf radioScript.Checked Then
            displayText = CStr(SCRIPT_DISPLAY_TAG)
        End If

        Return displayText
    End Function

    ''' <summary>
    ''' Keyboard data is the same as the display text. Script data is SCRIPT_TAG with the code
    ''' appended. If neither mode is checked, the result is "".
    ''' </summary>
    Public Function getDataString() As String
        Dim data As String = ""

        If radioKeyboard.Checked Then
            data = getDisplayText()
        ElseIf radioScript.Checked Then
            data = CStr(SCRIPT_TAG & txtCode.Text)
        End If

        Return data
    End Function

    Private Sub radioKeyboard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioKeyboard.CheckedChanged
        ' Places the keyboard panel 35 pixels from the top and the buttons 10 pixels below it. For
        ' example, a panel 100 pixels high puts the buttons at 145.
        fraKeyboard.Top = 35
        fraKeyboard.Left = radioKeyboard.Left
        fraKeyboard.Visible = True
        fraCode.Visible = False
        fraButtons.Top = Me.fraKeyboard.Top + Me.fraKeyboard.Height + 10
    End Sub

    Private Sub radioScript_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radioScript.CheckedChanged
        fraCode.Top = 35
        ' The code panel takes the keyboard radio's left edge, so both panels share the same
        ' position.
        fraCode.Left = radioKeyboard.Left
        fraCode.Visible = True
        fraKeyboard.Visible = False
        fraButtons.Top = Me.fraCode.Top + Me.fraCode.Height + 10
    End Sub

    Private Sub cmdTestcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestcode.Click
        ' Only success is reported here. When runScript returns False, this handler shows nothing.
        If Utils.runScript(txtCode.Text, True) Then
            MsgBox("Script ran without errors")
        End If
    End Sub
End Class
