<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VariablesForm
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
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBoxTerminalID = New System.Windows.Forms.CheckBox()
        Me.LabelDataFormat = New System.Windows.Forms.Label()
        Me.ComboBoxDataFormat = New System.Windows.Forms.ComboBox()
        Me.TextBoxVarKey = New System.Windows.Forms.TextBox()
        Me.TextBoxVarValue = New System.Windows.Forms.TextBox()
        Me.LabelVariableValue = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonOK
        '
        Me.ButtonOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ButtonOK.Location = New System.Drawing.Point(116, 141)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 0
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(197, 141)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 1
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBoxTerminalID)
        Me.GroupBox1.Controls.Add(Me.LabelDataFormat)
        Me.GroupBox1.Controls.Add(Me.ComboBoxDataFormat)
        Me.GroupBox1.Controls.Add(Me.TextBoxVarKey)
        Me.GroupBox1.Controls.Add(Me.TextBoxVarValue)
        Me.GroupBox1.Controls.Add(Me.LabelVariableValue)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(260, 123)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Variables"
        '
        'CheckBoxTerminalID
        '
        Me.CheckBoxTerminalID.AutoSize = True
        Me.CheckBoxTerminalID.Location = New System.Drawing.Point(9, 98)
        Me.CheckBoxTerminalID.Name = "CheckBoxTerminalID"
        Me.CheckBoxTerminalID.Size = New System.Drawing.Size(119, 17)
        Me.CheckBoxTerminalID.TabIndex = 6
        Me.CheckBoxTerminalID.Text = "Request terminal ID"
        Me.CheckBoxTerminalID.UseVisualStyleBackColor = True
        '
        'LabelDataFormat
        '
        Me.LabelDataFormat.AutoSize = True
        Me.LabelDataFormat.Location = New System.Drawing.Point(6, 74)
        Me.LabelDataFormat.Name = "LabelDataFormat"
        Me.LabelDataFormat.Size = New System.Drawing.Size(62, 13)
        Me.LabelDataFormat.TabIndex = 5
        Me.LabelDataFormat.Text = "Data format"
        '
        'ComboBoxDataFormat
        '
        Me.ComboBoxDataFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxDataFormat.FormattingEnabled = True
        Me.ComboBoxDataFormat.Location = New System.Drawing.Point(86, 71)
        Me.ComboBoxDataFormat.Name = "ComboBoxDataFormat"
        Me.ComboBoxDataFormat.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxDataFormat.TabIndex = 4
        '
        'TextBoxVarKey
        '
        Me.TextBoxVarKey.Location = New System.Drawing.Point(86, 19)
        Me.TextBoxVarKey.Name = "TextBoxVarKey"
        Me.TextBoxVarKey.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxVarKey.TabIndex = 2
        '
        'TextBoxVarValue
        '
        Me.TextBoxVarValue.Location = New System.Drawing.Point(86, 45)
        Me.TextBoxVarValue.Name = "TextBoxVarValue"
        Me.TextBoxVarValue.Size = New System.Drawing.Size(168, 20)
        Me.TextBoxVarValue.TabIndex = 3
        '
        'LabelVariableValue
        '
        Me.LabelVariableValue.AutoSize = True
        Me.LabelVariableValue.Location = New System.Drawing.Point(6, 48)
        Me.LabelVariableValue.Name = "LabelVariableValue"
        Me.LabelVariableValue.Size = New System.Drawing.Size(74, 13)
        Me.LabelVariableValue.TabIndex = 1
        Me.LabelVariableValue.Text = "Variable value"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Variable key"
        '
        'VariablesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 172)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Name = "VariablesForm"
        Me.Text = "VariablesForm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelVariableValue As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTerminalID As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDataFormat As System.Windows.Forms.Label
    Friend WithEvents ComboBoxDataFormat As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxVarValue As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVarKey As System.Windows.Forms.TextBox
End Class
