''' <summary>
''' Hot Key Setup: what each touch gesture and each pen side button does. The rows are stored in
''' the "FunctionKeys" setting, one entry per tag as setSettingForHotkey builds it, which is what
''' performGesture and sendTabletButton read.
''' </summary>
Public Class frmHotKeys

    Private ReadOnly gestureTags() As String = {"THREEFINGERPINCH", "FOURFINGERPINCH", "THREEFINGERSPREAD", "FOURFINGERSPREAD", _
        "FOURFINGERSWIPERIGHT", "FOURFINGERSWIPELEFT", "FOURFINGERSWIPEUP", "FOURFINGERSWIPEDOWN", _
        "THREEFINGERDOUBLETAP", "TWOFINGERDOUBLETAP", "SB1", "SB2"}
    Private ReadOnly gestureLabels() As String = {"Three Finger Pinch", "Four Finger Pinch", "Three Finger Spread", "Four Finger Spread", _
        "Four Finger Swipe Right", "Four Finger Swipe Left", "Four Finger Swipe Up", "Four Finger Swipe Down", _
        "Three Finger Double Tap", "Two Finger Double Tap", "Pen Side Button 1", "Pen Side Button 2"}

    Private txtName() As TextBox
    Private txtAction() As TextBox
    ''' <summary>
    ''' Per row: the key string, script or program path behind the shown action ("" for none).
    ''' </summary>
    Private rowData() As String
    Private rowIsProgram() As Boolean

    Private Sub frmHotKeys_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The rows are built once; the default instance may be shown again.
        If txtName Is Nothing Then buildRows()
        loadSettings()
    End Sub

    Private Sub buildRows()
        Dim count As Integer = gestureTags.Length
        ReDim txtName(count - 1)
        ReDim txtAction(count - 1)
        ReDim rowData(count - 1)
        ReDim rowIsProgram(count - 1)
        For i As Integer = 0 To count - 1
            Dim top As Integer = 40 + i * 28

            Dim lblGesture As New Label
            lblGesture.Location = New Point(12, top + 3)
            lblGesture.Size = New Size(150, 17)
            lblGesture.Text = gestureLabels(i)

            txtName(i) = New TextBox
            txtName(i).Location = New Point(168, top)
            txtName(i).Size = New Size(140, 20)

            txtAction(i) = New TextBox
            txtAction(i).Location = New Point(314, top)
            txtAction(i).Size = New Size(170, 20)
            txtAction(i).ReadOnly = True

            Dim cmdKeys As New Button
            cmdKeys.Location = New Point(490, top - 1)
            cmdKeys.Size = New Size(70, 23)
            cmdKeys.Text = "Keys..."
            cmdKeys.Tag = i
            AddHandler cmdKeys.Click, AddressOf cmdKeys_Click

            Dim cmdProgram As New Button
            cmdProgram.Location = New Point(564, top - 1)
            cmdProgram.Size = New Size(75, 23)
            cmdProgram.Text = "Program..."
            cmdProgram.Tag = i
            AddHandler cmdProgram.Click, AddressOf cmdProgram_Click

            Dim cmdClear As New Button
            cmdClear.Location = New Point(643, top - 1)
            cmdClear.Size = New Size(60, 23)
            cmdClear.Text = "Clear"
            cmdClear.Tag = i
            AddHandler cmdClear.Click, AddressOf cmdClear_Click

            Me.Controls.AddRange(New Control() {lblGesture, txtName(i), txtAction(i), cmdKeys, cmdProgram, cmdClear})
        Next
    End Sub

    Private Sub loadSettings()
        Dim functionKeys As HashMap = getSettingsForKey("FunctionKeys")
        For i As Integer = 0 To gestureTags.Length - 1
            clearRow(i)
            ' Tags are read back lowercased; HashMap finds them in any case.
            If functionKeys.ContainsKey(gestureTags(i)) Then
                Dim functionKey As HashMap = CType(functionKeys(gestureTags(i)), HashMap)
                rowIsProgram(i) = CBool(functionKey("isProgram"))
                If rowIsProgram(i) Then
                    rowData(i) = CStr(functionKey("ProgramString"))
                Else
                    rowData(i) = CStr(functionKey("KeyString"))
                End If
                If rowData(i) Is Nothing Then rowData(i) = ""
                txtName(i).Text = CStr(functionKey("Name"))
                txtAction(i).Text = getActionText(rowData(i), rowIsProgram(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A program shows its file name, a script SCRIPT_DISPLAY_TAG and keys as written.
    ''' </summary>
    Private Function getActionText(ByVal data As String, ByVal isProgram As Boolean) As String
        If data = "" Then Return ""
        If isProgram Then Return IO.Path.GetFileName(data)
        If Utils.stringIsCode(data) Then Return CStr(SCRIPT_DISPLAY_TAG)
        Return data
    End Function

    Private Sub clearRow(ByVal row As Integer)
        rowData(row) = ""
        rowIsProgram(row) = False
        txtName(row).Text = ""
        txtAction(row).Text = ""
    End Sub

    Private Sub cmdKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim row As Integer = CInt(CType(sender, Button).Tag)
        Dim hotkeyForm As New frmNewHotkey
        hotkeyForm.setHotkeyIndex(row)
        ' A program path is not a key string, so the dialog starts empty for a program row.
        If Not rowIsProgram(row) Then hotkeyForm.setHotkeyData(rowData(row))
        hotkeyForm.ShowDialog()
        If Not hotkeyForm.canceled Then
            rowData(row) = hotkeyForm.getDataString()
            rowIsProgram(row) = False
            txtAction(row).Text = hotkeyForm.getDisplayText()
        End If
        hotkeyForm.Dispose()
    End Sub

    Private Sub cmdProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim row As Integer = CInt(CType(sender, Button).Tag)
        OpenFileDialog1.FileName = ""
        If OpenFileDialog1.ShowDialog() = DialogResult.OK AndAlso OpenFileDialog1.FileName <> "" Then
            rowData(row) = OpenFileDialog1.FileName
            rowIsProgram(row) = True
            txtAction(row).Text = getActionText(rowData(row), True)
        End If
    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        clearRow(CInt(CType(sender, Button).Tag))
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim functionKeys As New HashMap
        For i As Integer = 0 To gestureTags.Length - 1
            If rowData(i) <> "" Then
                ' The client lists hot keys by name, so an empty name takes the shown action.
                Dim name As String = txtName(i).Text.Trim()
                If name = "" Then name = txtAction(i).Text
                functionKeys.setValue(gestureTags(i), setSettingForHotkey(gestureTags(i), rowData(i), name, rowIsProgram(i)))
            End If
        Next
        saveSettingsForKey("FunctionKeys", functionKeys)
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
