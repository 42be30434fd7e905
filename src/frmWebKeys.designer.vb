<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebKeys
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.cmdDone = New System.Windows.Forms.Button
		Me.cmdClear6 = New System.Windows.Forms.Button
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.cmdRemove = New System.Windows.Forms.Button
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.cmbPrograms = New System.Windows.Forms.ComboBox
		Me.cmdClear5 = New System.Windows.Forms.Button
		Me.cmdKeys6 = New System.Windows.Forms.Button
		Me.txtKey6 = New System.Windows.Forms.TextBox
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.cmdKeys5 = New System.Windows.Forms.Button
		Me.txtKey5 = New System.Windows.Forms.TextBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.cmdClear4 = New System.Windows.Forms.Button
		Me.cmdClear3 = New System.Windows.Forms.Button
		Me.cmdClear2 = New System.Windows.Forms.Button
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.cmdClear1 = New System.Windows.Forms.Button
		Me.cmdKeys4 = New System.Windows.Forms.Button
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdKeys3 = New System.Windows.Forms.Button
		Me.fraMain = New System.Windows.Forms.GroupBox
		Me.cmdClear10 = New System.Windows.Forms.Button
		Me.cmdKeys10 = New System.Windows.Forms.Button
		Me.txtKey10 = New System.Windows.Forms.TextBox
		Me.Label10 = New System.Windows.Forms.Label
		Me.cmdClear9 = New System.Windows.Forms.Button
		Me.cmdClear8 = New System.Windows.Forms.Button
		Me.cmdKeys9 = New System.Windows.Forms.Button
		Me.txtKey9 = New System.Windows.Forms.TextBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.cmdKeys8 = New System.Windows.Forms.Button
		Me.txtKey8 = New System.Windows.Forms.TextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.cmdClear7 = New System.Windows.Forms.Button
		Me.cmdKeys7 = New System.Windows.Forms.Button
		Me.txtKey7 = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.txtKey4 = New System.Windows.Forms.TextBox
		Me.txtKey3 = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.cmdKeys2 = New System.Windows.Forms.Button
		Me.txtKey2 = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmdKeys1 = New System.Windows.Forms.Button
		Me.txtKey1 = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.GroupBox2.SuspendLayout()
		Me.fraMain.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdDone
		'
		Me.cmdDone.Location = New System.Drawing.Point(3, 0)
		Me.cmdDone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdDone.Name = "cmdDone"
		Me.cmdDone.Size = New System.Drawing.Size(115, 30)
		Me.cmdDone.TabIndex = 24
		Me.cmdDone.Text = "OK"
		Me.cmdDone.UseVisualStyleBackColor = True
		'
		'cmdClear6
		'
		Me.cmdClear6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear6.Location = New System.Drawing.Point(300, 258)
		Me.cmdClear6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear6.Name = "cmdClear6"
		Me.cmdClear6.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear6.TabIndex = 49
		Me.cmdClear6.Text = "X"
		Me.cmdClear6.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.cmdRemove)
		Me.GroupBox2.Controls.Add(Me.cmdAdd)
		Me.GroupBox2.Controls.Add(Me.cmbPrograms)
		Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox2.Location = New System.Drawing.Point(641, 108)
		Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.GroupBox2.Size = New System.Drawing.Size(413, 123)
		Me.GroupBox2.TabIndex = 27
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Programs"
		Me.GroupBox2.Visible = False
		'
		'cmdRemove
		'
		Me.cmdRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdRemove.Location = New System.Drawing.Point(267, 79)
		Me.cmdRemove.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdRemove.Name = "cmdRemove"
		Me.cmdRemove.Size = New System.Drawing.Size(112, 27)
		Me.cmdRemove.TabIndex = 2
		Me.cmdRemove.Text = "Remove"
		Me.cmdRemove.UseVisualStyleBackColor = True
		'
		'cmdAdd
		'
		Me.cmdAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdAdd.Location = New System.Drawing.Point(147, 79)
		Me.cmdAdd.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(112, 27)
		Me.cmdAdd.TabIndex = 1
		Me.cmdAdd.Text = "Add"
		Me.cmdAdd.UseVisualStyleBackColor = True
		'
		'cmbPrograms
		'
		Me.cmbPrograms.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPrograms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbPrograms.FormattingEnabled = True
		Me.cmbPrograms.Location = New System.Drawing.Point(48, 39)
		Me.cmbPrograms.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmbPrograms.Name = "cmbPrograms"
		Me.cmbPrograms.Size = New System.Drawing.Size(329, 25)
		Me.cmbPrograms.TabIndex = 0
		'
		'cmdClear5
		'
		Me.cmdClear5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear5.Location = New System.Drawing.Point(300, 214)
		Me.cmdClear5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear5.Name = "cmdClear5"
		Me.cmdClear5.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear5.TabIndex = 48
		Me.cmdClear5.Text = "X"
		Me.cmdClear5.UseVisualStyleBackColor = True
		'
		'cmdKeys6
		'
		Me.cmdKeys6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys6.Location = New System.Drawing.Point(340, 256)
		Me.cmdKeys6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys6.Name = "cmdKeys6"
		Me.cmdKeys6.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys6.TabIndex = 47
		Me.cmdKeys6.Text = "..."
		Me.cmdKeys6.UseVisualStyleBackColor = True
		'
		'txtKey6
		'
		Me.txtKey6.BackColor = System.Drawing.Color.White
		Me.txtKey6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey6.Location = New System.Drawing.Point(121, 260)
		Me.txtKey6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey6.Name = "txtKey6"
		Me.txtKey6.ReadOnly = True
		Me.txtKey6.Size = New System.Drawing.Size(177, 24)
		Me.txtKey6.TabIndex = 46
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(137, 0)
		Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(115, 30)
		Me.cmdCancel.TabIndex = 26
		Me.cmdCancel.Text = "Cancel"
		Me.cmdCancel.UseVisualStyleBackColor = True
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.Location = New System.Drawing.Point(69, 265)
		Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(42, 17)
		Me.Label5.TabIndex = 45
		Me.Label5.Text = "Stop:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdKeys5
		'
		Me.cmdKeys5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys5.Location = New System.Drawing.Point(340, 212)
		Me.cmdKeys5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys5.Name = "cmdKeys5"
		Me.cmdKeys5.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys5.TabIndex = 44
		Me.cmdKeys5.Text = "..."
		Me.cmdKeys5.UseVisualStyleBackColor = True
		'
		'txtKey5
		'
		Me.txtKey5.BackColor = System.Drawing.Color.White
		Me.txtKey5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey5.Location = New System.Drawing.Point(121, 215)
		Me.txtKey5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey5.Name = "txtKey5"
		Me.txtKey5.ReadOnly = True
		Me.txtKey5.Size = New System.Drawing.Size(177, 24)
		Me.txtKey5.TabIndex = 43
		'
		'Label6
		'
		Me.Label6.AutoSize = True
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.Location = New System.Drawing.Point(55, 220)
		Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(54, 17)
		Me.Label6.TabIndex = 42
		Me.Label6.Text = "Reload:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdClear4
		'
		Me.cmdClear4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear4.Location = New System.Drawing.Point(300, 171)
		Me.cmdClear4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear4.Name = "cmdClear4"
		Me.cmdClear4.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear4.TabIndex = 41
		Me.cmdClear4.Text = "X"
		Me.cmdClear4.UseVisualStyleBackColor = True
		'
		'cmdClear3
		'
		Me.cmdClear3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear3.Location = New System.Drawing.Point(300, 127)
		Me.cmdClear3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear3.Name = "cmdClear3"
		Me.cmdClear3.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear3.TabIndex = 40
		Me.cmdClear3.Text = "X"
		Me.cmdClear3.UseVisualStyleBackColor = True
		'
		'cmdClear2
		'
		Me.cmdClear2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear2.Location = New System.Drawing.Point(300, 84)
		Me.cmdClear2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear2.Name = "cmdClear2"
		Me.cmdClear2.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear2.TabIndex = 39
		Me.cmdClear2.Text = "X"
		Me.cmdClear2.UseVisualStyleBackColor = True
		'
		'OpenFileDialog1
		'
		Me.OpenFileDialog1.FileName = "OpenFileDialog1"
		'
		'cmdClear1
		'
		Me.cmdClear1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear1.Location = New System.Drawing.Point(300, 39)
		Me.cmdClear1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear1.Name = "cmdClear1"
		Me.cmdClear1.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear1.TabIndex = 38
		Me.cmdClear1.Text = "X"
		Me.cmdClear1.UseVisualStyleBackColor = True
		'
		'cmdKeys4
		'
		Me.cmdKeys4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys4.Location = New System.Drawing.Point(340, 169)
		Me.cmdKeys4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys4.Name = "cmdKeys4"
		Me.cmdKeys4.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys4.TabIndex = 33
		Me.cmdKeys4.Text = "..."
		Me.cmdKeys4.UseVisualStyleBackColor = True
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.Location = New System.Drawing.Point(45, 177)
		Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(63, 17)
		Me.Label4.TabIndex = 30
		Me.Label4.Text = "Forward:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdKeys3
		'
		Me.cmdKeys3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys3.Location = New System.Drawing.Point(340, 124)
		Me.cmdKeys3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys3.Name = "cmdKeys3"
		Me.cmdKeys3.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys3.TabIndex = 29
		Me.cmdKeys3.Text = "..."
		Me.cmdKeys3.UseVisualStyleBackColor = True
		'
		'fraMain
		'
		Me.fraMain.Controls.Add(Me.cmdClear10)
		Me.fraMain.Controls.Add(Me.cmdKeys10)
		Me.fraMain.Controls.Add(Me.txtKey10)
		Me.fraMain.Controls.Add(Me.Label10)
		Me.fraMain.Controls.Add(Me.cmdClear9)
		Me.fraMain.Controls.Add(Me.cmdClear8)
		Me.fraMain.Controls.Add(Me.cmdKeys9)
		Me.fraMain.Controls.Add(Me.txtKey9)
		Me.fraMain.Controls.Add(Me.Label7)
		Me.fraMain.Controls.Add(Me.cmdKeys8)
		Me.fraMain.Controls.Add(Me.txtKey8)
		Me.fraMain.Controls.Add(Me.Label8)
		Me.fraMain.Controls.Add(Me.cmdClear7)
		Me.fraMain.Controls.Add(Me.cmdKeys7)
		Me.fraMain.Controls.Add(Me.txtKey7)
		Me.fraMain.Controls.Add(Me.Label9)
		Me.fraMain.Controls.Add(Me.cmdClear6)
		Me.fraMain.Controls.Add(Me.cmdClear5)
		Me.fraMain.Controls.Add(Me.cmdKeys6)
		Me.fraMain.Controls.Add(Me.txtKey6)
		Me.fraMain.Controls.Add(Me.Label5)
		Me.fraMain.Controls.Add(Me.cmdKeys5)
		Me.fraMain.Controls.Add(Me.txtKey5)
		Me.fraMain.Controls.Add(Me.Label6)
		Me.fraMain.Controls.Add(Me.cmdClear4)
		Me.fraMain.Controls.Add(Me.cmdClear3)
		Me.fraMain.Controls.Add(Me.cmdClear2)
		Me.fraMain.Controls.Add(Me.cmdClear1)
		Me.fraMain.Controls.Add(Me.cmdKeys4)
		Me.fraMain.Controls.Add(Me.txtKey4)
		Me.fraMain.Controls.Add(Me.Label4)
		Me.fraMain.Controls.Add(Me.cmdKeys3)
		Me.fraMain.Controls.Add(Me.txtKey3)
		Me.fraMain.Controls.Add(Me.Label3)
		Me.fraMain.Controls.Add(Me.cmdKeys2)
		Me.fraMain.Controls.Add(Me.txtKey2)
		Me.fraMain.Controls.Add(Me.Label2)
		Me.fraMain.Controls.Add(Me.cmdKeys1)
		Me.fraMain.Controls.Add(Me.txtKey1)
		Me.fraMain.Controls.Add(Me.Label1)
		Me.fraMain.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraMain.Location = New System.Drawing.Point(16, 15)
		Me.fraMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.fraMain.Name = "fraMain"
		Me.fraMain.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.fraMain.Size = New System.Drawing.Size(413, 497)
		Me.fraMain.TabIndex = 25
		Me.fraMain.TabStop = False
		Me.fraMain.Text = "Keys"
		'
		'cmdClear10
		'
		Me.cmdClear10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear10.Location = New System.Drawing.Point(300, 437)
		Me.cmdClear10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear10.Name = "cmdClear10"
		Me.cmdClear10.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear10.TabIndex = 65
		Me.cmdClear10.Text = "X"
		Me.cmdClear10.UseVisualStyleBackColor = True
		'
		'cmdKeys10
		'
		Me.cmdKeys10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys10.Location = New System.Drawing.Point(340, 434)
		Me.cmdKeys10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys10.Name = "cmdKeys10"
		Me.cmdKeys10.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys10.TabIndex = 64
		Me.cmdKeys10.Text = "..."
		Me.cmdKeys10.UseVisualStyleBackColor = True
		'
		'txtKey10
		'
		Me.txtKey10.BackColor = System.Drawing.Color.White
		Me.txtKey10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey10.Location = New System.Drawing.Point(121, 438)
		Me.txtKey10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey10.Name = "txtKey10"
		Me.txtKey10.ReadOnly = True
		Me.txtKey10.Size = New System.Drawing.Size(177, 24)
		Me.txtKey10.TabIndex = 63
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label10.Location = New System.Drawing.Point(47, 443)
		Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(65, 17)
		Me.Label10.TabIndex = 62
		Me.Label10.Text = "Location:"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdClear9
		'
		Me.cmdClear9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear9.Location = New System.Drawing.Point(300, 391)
		Me.cmdClear9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear9.Name = "cmdClear9"
		Me.cmdClear9.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear9.TabIndex = 61
		Me.cmdClear9.Text = "X"
		Me.cmdClear9.UseVisualStyleBackColor = True
		'
		'cmdClear8
		'
		Me.cmdClear8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear8.Location = New System.Drawing.Point(300, 347)
		Me.cmdClear8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear8.Name = "cmdClear8"
		Me.cmdClear8.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear8.TabIndex = 60
		Me.cmdClear8.Text = "X"
		Me.cmdClear8.UseVisualStyleBackColor = True
		'
		'cmdKeys9
		'
		Me.cmdKeys9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys9.Location = New System.Drawing.Point(340, 389)
		Me.cmdKeys9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys9.Name = "cmdKeys9"
		Me.cmdKeys9.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys9.TabIndex = 59
		Me.cmdKeys9.Text = "..."
		Me.cmdKeys9.UseVisualStyleBackColor = True
		'
		'txtKey9
		'
		Me.txtKey9.BackColor = System.Drawing.Color.White
		Me.txtKey9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey9.Location = New System.Drawing.Point(121, 393)
		Me.txtKey9.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey9.Name = "txtKey9"
		Me.txtKey9.ReadOnly = True
		Me.txtKey9.Size = New System.Drawing.Size(177, 24)
		Me.txtKey9.TabIndex = 58
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.Location = New System.Drawing.Point(89, 352)
		Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(22, 17)
		Me.Label7.TabIndex = 57
		Me.Label7.Text = "- :"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdKeys8
		'
		Me.cmdKeys8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys8.Location = New System.Drawing.Point(340, 345)
		Me.cmdKeys8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys8.Name = "cmdKeys8"
		Me.cmdKeys8.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys8.TabIndex = 56
		Me.cmdKeys8.Text = "..."
		Me.cmdKeys8.UseVisualStyleBackColor = True
		'
		'txtKey8
		'
		Me.txtKey8.BackColor = System.Drawing.Color.White
		Me.txtKey8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey8.Location = New System.Drawing.Point(121, 348)
		Me.txtKey8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey8.Name = "txtKey8"
		Me.txtKey8.ReadOnly = True
		Me.txtKey8.Size = New System.Drawing.Size(177, 24)
		Me.txtKey8.TabIndex = 55
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.Location = New System.Drawing.Point(84, 310)
		Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(27, 17)
		Me.Label8.TabIndex = 54
		Me.Label8.Text = "+ :"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdClear7
		'
		Me.cmdClear7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClear7.Location = New System.Drawing.Point(300, 304)
		Me.cmdClear7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdClear7.Name = "cmdClear7"
		Me.cmdClear7.Size = New System.Drawing.Size(31, 27)
		Me.cmdClear7.TabIndex = 53
		Me.cmdClear7.Text = "X"
		Me.cmdClear7.UseVisualStyleBackColor = True
		'
		'cmdKeys7
		'
		Me.cmdKeys7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys7.Location = New System.Drawing.Point(340, 302)
		Me.cmdKeys7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys7.Name = "cmdKeys7"
		Me.cmdKeys7.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys7.TabIndex = 52
		Me.cmdKeys7.Text = "..."
		Me.cmdKeys7.UseVisualStyleBackColor = True
		'
		'txtKey7
		'
		Me.txtKey7.BackColor = System.Drawing.Color.White
		Me.txtKey7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey7.Location = New System.Drawing.Point(121, 305)
		Me.txtKey7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey7.Name = "txtKey7"
		Me.txtKey7.ReadOnly = True
		Me.txtKey7.Size = New System.Drawing.Size(177, 24)
		Me.txtKey7.TabIndex = 51
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.Location = New System.Drawing.Point(31, 396)
		Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(81, 17)
		Me.Label9.TabIndex = 50
		Me.Label9.Text = "Bookmarks:"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtKey4
		'
		Me.txtKey4.BackColor = System.Drawing.Color.White
		Me.txtKey4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey4.Location = New System.Drawing.Point(121, 172)
		Me.txtKey4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey4.Name = "txtKey4"
		Me.txtKey4.ReadOnly = True
		Me.txtKey4.Size = New System.Drawing.Size(177, 24)
		Me.txtKey4.TabIndex = 32
		'
		'txtKey3
		'
		Me.txtKey3.BackColor = System.Drawing.Color.White
		Me.txtKey3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey3.Location = New System.Drawing.Point(121, 128)
		Me.txtKey3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey3.Name = "txtKey3"
		Me.txtKey3.ReadOnly = True
		Me.txtKey3.Size = New System.Drawing.Size(177, 24)
		Me.txtKey3.TabIndex = 28
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.Location = New System.Drawing.Point(63, 133)
		Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(42, 17)
		Me.Label3.TabIndex = 26
		Me.Label3.Text = "Back:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdKeys2
		'
		Me.cmdKeys2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys2.Location = New System.Drawing.Point(340, 81)
		Me.cmdKeys2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys2.Name = "cmdKeys2"
		Me.cmdKeys2.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys2.TabIndex = 25
		Me.cmdKeys2.Text = "..."
		Me.cmdKeys2.UseVisualStyleBackColor = True
		'
		'txtKey2
		'
		Me.txtKey2.BackColor = System.Drawing.Color.White
		Me.txtKey2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey2.Location = New System.Drawing.Point(121, 85)
		Me.txtKey2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey2.Name = "txtKey2"
		Me.txtKey2.ReadOnly = True
		Me.txtKey2.Size = New System.Drawing.Size(177, 24)
		Me.txtKey2.TabIndex = 24
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.Location = New System.Drawing.Point(55, 87)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(55, 17)
		Me.Label2.TabIndex = 22
		Me.Label2.Text = "Search:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdKeys1
		'
		Me.cmdKeys1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdKeys1.Location = New System.Drawing.Point(340, 38)
		Me.cmdKeys1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.cmdKeys1.Name = "cmdKeys1"
		Me.cmdKeys1.Size = New System.Drawing.Size(39, 31)
		Me.cmdKeys1.TabIndex = 21
		Me.cmdKeys1.Text = "..."
		Me.cmdKeys1.UseVisualStyleBackColor = True
		'
		'txtKey1
		'
		Me.txtKey1.BackColor = System.Drawing.Color.White
		Me.txtKey1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtKey1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtKey1.Location = New System.Drawing.Point(121, 41)
		Me.txtKey1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.txtKey1.Name = "txtKey1"
		Me.txtKey1.ReadOnly = True
		Me.txtKey1.Size = New System.Drawing.Size(177, 24)
		Me.txtKey1.TabIndex = 20
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.Location = New System.Drawing.Point(63, 46)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(49, 17)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Home:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.cmdCancel)
		Me.Panel1.Controls.Add(Me.cmdDone)
		Me.Panel1.Location = New System.Drawing.Point(178, 520)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(260, 38)
		Me.Panel1.TabIndex = 28
		'
		'frmWebKeys
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.AutoSize = True
		Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.ClientSize = New System.Drawing.Size(436, 558)
		Me.ControlBox = False
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.fraMain)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmWebKeys"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Web Keys"
		Me.GroupBox2.ResumeLayout(False)
		Me.fraMain.ResumeLayout(False)
		Me.fraMain.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents cmdDone As System.Windows.Forms.Button
    Friend WithEvents cmdClear6 As System.Windows.Forms.Button
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmbPrograms As System.Windows.Forms.ComboBox
    Friend WithEvents cmdClear5 As System.Windows.Forms.Button
    Friend WithEvents cmdKeys6 As System.Windows.Forms.Button
    Friend WithEvents txtKey6 As System.Windows.Forms.TextBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdKeys5 As System.Windows.Forms.Button
    Friend WithEvents txtKey5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdClear4 As System.Windows.Forms.Button
    Friend WithEvents cmdClear3 As System.Windows.Forms.Button
    Friend WithEvents cmdClear2 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdClear1 As System.Windows.Forms.Button
    Friend WithEvents cmdKeys4 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdKeys3 As System.Windows.Forms.Button
	Friend WithEvents fraMain As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClear9 As System.Windows.Forms.Button
    Friend WithEvents cmdClear8 As System.Windows.Forms.Button
    Friend WithEvents cmdKeys9 As System.Windows.Forms.Button
    Friend WithEvents txtKey9 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmdKeys8 As System.Windows.Forms.Button
    Friend WithEvents txtKey8 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdClear7 As System.Windows.Forms.Button
    Friend WithEvents cmdKeys7 As System.Windows.Forms.Button
    Friend WithEvents txtKey7 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtKey4 As System.Windows.Forms.TextBox
    Friend WithEvents txtKey3 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdKeys2 As System.Windows.Forms.Button
    Friend WithEvents txtKey2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdKeys1 As System.Windows.Forms.Button
    Friend WithEvents txtKey1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdClear10 As System.Windows.Forms.Button
    Friend WithEvents cmdKeys10 As System.Windows.Forms.Button
    Friend WithEvents txtKey10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
