<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileForm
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
        Me.comboDrive = New System.Windows.Forms.ComboBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.buttonCancel = New System.Windows.Forms.Button
        Me.buttonOK = New System.Windows.Forms.Button
        Me.textTerminalFile = New System.Windows.Forms.TextBox
        Me.groupBox2 = New System.Windows.Forms.GroupBox
        Me.checkContinueWhenNotAvailable = New System.Windows.Forms.CheckBox
        Me.label1 = New System.Windows.Forms.Label
        Me.comboDownType = New System.Windows.Forms.ComboBox
        Me.buttonSetFile = New System.Windows.Forms.Button
        Me.textPCFile = New System.Windows.Forms.TextBox
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'comboDrive
        '
        Me.comboDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDrive.FormattingEnabled = True
        Me.comboDrive.Items.AddRange(New Object() {"RAM Disk", "Internal Disk", "Default Disk"})
        Me.comboDrive.Location = New System.Drawing.Point(211, 12)
        Me.comboDrive.Name = "comboDrive"
        Me.comboDrive.Size = New System.Drawing.Size(94, 21)
        Me.comboDrive.TabIndex = 3
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(170, 16)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(35, 13)
        Me.label3.TabIndex = 2
        Me.label3.Text = "Drive:"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(6, 16)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(52, 13)
        Me.label2.TabIndex = 1
        Me.label2.Text = "Filename:"
        '
        'buttonCancel
        '
        Me.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buttonCancel.Location = New System.Drawing.Point(438, 128)
        Me.buttonCancel.Name = "buttonCancel"
        Me.buttonCancel.Size = New System.Drawing.Size(75, 23)
        Me.buttonCancel.TabIndex = 9
        Me.buttonCancel.Text = "Cancel"
        Me.buttonCancel.UseVisualStyleBackColor = True
        '
        'buttonOK
        '
        Me.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buttonOK.Location = New System.Drawing.Point(357, 128)
        Me.buttonOK.Name = "buttonOK"
        Me.buttonOK.Size = New System.Drawing.Size(75, 23)
        Me.buttonOK.TabIndex = 8
        Me.buttonOK.Text = "OK"
        Me.buttonOK.UseVisualStyleBackColor = True
        '
        'textTerminalFile
        '
        Me.textTerminalFile.Location = New System.Drawing.Point(64, 13)
        Me.textTerminalFile.Name = "textTerminalFile"
        Me.textTerminalFile.Size = New System.Drawing.Size(100, 20)
        Me.textTerminalFile.TabIndex = 0
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.comboDrive)
        Me.groupBox2.Controls.Add(Me.label3)
        Me.groupBox2.Controls.Add(Me.label2)
        Me.groupBox2.Controls.Add(Me.textTerminalFile)
        Me.groupBox2.Location = New System.Drawing.Point(12, 115)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(313, 41)
        Me.groupBox2.TabIndex = 7
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Terminal file"
        '
        'checkContinueWhenNotAvailable
        '
        Me.checkContinueWhenNotAvailable.AutoSize = True
        Me.checkContinueWhenNotAvailable.Location = New System.Drawing.Point(18, 92)
        Me.checkContinueWhenNotAvailable.Name = "checkContinueWhenNotAvailable"
        Me.checkContinueWhenNotAvailable.Size = New System.Drawing.Size(160, 17)
        Me.checkContinueWhenNotAvailable.TabIndex = 6
        Me.checkContinueWhenNotAvailable.Text = "Continue when not available"
        Me.checkContinueWhenNotAvailable.UseVisualStyleBackColor = True
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(282, 50)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(78, 13)
        Me.label1.TabIndex = 3
        Me.label1.Text = "Download type"
        '
        'comboDownType
        '
        Me.comboDownType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboDownType.FormattingEnabled = True
        Me.comboDownType.Items.AddRange(New Object() {"Append", "OverWrite", "New Extension", "New Filename"})
        Me.comboDownType.Location = New System.Drawing.Point(366, 45)
        Me.comboDownType.Name = "comboDownType"
        Me.comboDownType.Size = New System.Drawing.Size(121, 21)
        Me.comboDownType.TabIndex = 2
        '
        'buttonSetFile
        '
        Me.buttonSetFile.Location = New System.Drawing.Point(6, 45)
        Me.buttonSetFile.Name = "buttonSetFile"
        Me.buttonSetFile.Size = New System.Drawing.Size(140, 23)
        Me.buttonSetFile.TabIndex = 1
        Me.buttonSetFile.Text = "Set PC Filename"
        Me.buttonSetFile.UseVisualStyleBackColor = True
        '
        'textPCFile
        '
        Me.textPCFile.Location = New System.Drawing.Point(6, 19)
        Me.textPCFile.Name = "textPCFile"
        Me.textPCFile.Size = New System.Drawing.Size(481, 20)
        Me.textPCFile.TabIndex = 0
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.comboDownType)
        Me.groupBox1.Controls.Add(Me.buttonSetFile)
        Me.groupBox1.Controls.Add(Me.textPCFile)
        Me.groupBox1.Location = New System.Drawing.Point(12, 9)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(493, 77)
        Me.groupBox1.TabIndex = 5
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "PC file"
        '
        'FileForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 164)
        Me.Controls.Add(Me.buttonCancel)
        Me.Controls.Add(Me.buttonOK)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.checkContinueWhenNotAvailable)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "FileForm"
        Me.Text = "FileForm"
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents comboDrive As System.Windows.Forms.ComboBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents buttonCancel As System.Windows.Forms.Button
    Private WithEvents buttonOK As System.Windows.Forms.Button
    Private WithEvents textTerminalFile As System.Windows.Forms.TextBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents checkContinueWhenNotAvailable As System.Windows.Forms.CheckBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents comboDownType As System.Windows.Forms.ComboBox
    Private WithEvents buttonSetFile As System.Windows.Forms.Button
    Private WithEvents textPCFile As System.Windows.Forms.TextBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
End Class
