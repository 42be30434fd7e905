''' <summary>
''' Links a key editor's text boxes to one program's key settings. The field mapping names each
''' setting's box; the current settings are the program's map that the boxes are read from and
''' written back to. A box shows a script as SCRIPT_DISPLAY_TAG, so the data behind each box is
''' kept here and saved in place of the shown text.
''' </summary>
Public Class clsKeySettings

    Private fieldMapping As New HashMap
    Private currentKeySettings As HashMap
    ''' <summary>
    ''' The real data behind a box's text. A box without an entry, or whose text no longer matches
    ''' its entry (a name box the user typed into), saves its text.
    ''' </summary>
    Private fieldData As New Dictionary(Of TextBox, String)

    Public Sub setFieldMapping(ByVal map As HashMap)
        fieldMapping = map
        fieldData.Clear()
    End Sub

    Public Sub setCurrentKeySettings(ByVal settings As HashMap)
        currentKeySettings = settings
    End Sub

    Public Function getCurrentKeySettings() As HashMap
        Return currentKeySettings
    End Function

    ''' <summary>
    ''' Empties every box and starts a new map, so a program added after another does not write
    ''' into the other's settings.
    ''' </summary>
    Public Sub clearAll()
        currentKeySettings = New HashMap
        For Each txtBox As TextBox In fieldMapping.Values
            txtBox.Text = ""
        Next
        fieldData.Clear()
    End Sub

    ''' <summary>
    ''' Shows each mapped setting in its box. A missing setting empties the box.
    ''' </summary>
    Public Sub getSettingsForFields()
        For Each settingName As Object In fieldMapping.Keys
            Dim txtBox As TextBox = CType(fieldMapping(settingName), TextBox)
            Dim value As Object = Nothing
            If currentKeySettings IsNot Nothing Then value = currentKeySettings(settingName)
            If value Is Nothing Then
                txtBox.Text = ""
                fieldData.Remove(txtBox)
            Else
                fieldData(txtBox) = CStr(value)
                txtBox.Text = getDisplayText(CStr(value))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes every mapped box back into the current settings; an empty box saves "".
    ''' </summary>
    Public Sub setSettingsForFields()
        If currentKeySettings Is Nothing Then currentKeySettings = New HashMap
        For Each settingName As Object In fieldMapping.Keys
            Dim txtBox As TextBox = CType(fieldMapping(settingName), TextBox)
            currentKeySettings.setValue(settingName, getFieldData(txtBox))
        Next
    End Sub

    ''' <summary>
    ''' Lets the user pick keys or a script for the box with a fresh New Hot Key dialog.
    ''' </summary>
    Public Sub setHotKeys(ByVal txtBox As TextBox)
        Dim hotkeyForm As New frmNewHotkey
        hotkeyForm.setHotkeyData(getFieldData(txtBox))
        hotkeyForm.ShowDialog()
        If Not hotkeyForm.canceled Then
            txtBox.Text = hotkeyForm.getDisplayText()
            fieldData(txtBox) = hotkeyForm.getDataString()
        End If
        hotkeyForm.Dispose()
    End Sub

    ''' <summary>
    ''' Empties the box and its data, and the name box when one is given.
    ''' </summary>
    Public Sub clearField(ByVal txtBox As TextBox, ByVal nameBox As TextBox)
        txtBox.Text = ""
        fieldData.Remove(txtBox)
        If nameBox IsNot Nothing Then
            nameBox.Text = ""
            fieldData.Remove(nameBox)
        End If
    End Sub

    Private Function getDisplayText(ByVal data As String) As String
        If Utils.stringIsCode(data) Then Return CStr(SCRIPT_DISPLAY_TAG)
        Return data
    End Function

    Private Function getFieldData(ByVal txtBox As TextBox) As String
        If fieldData.ContainsKey(txtBox) Then
            If getDisplayText(fieldData(txtBox)) = txtBox.Text Then Return fieldData(txtBox)
        End If
        Return txtBox.Text
    End Function
End Class
