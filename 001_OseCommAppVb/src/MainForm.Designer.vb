<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Me.numericSuccessNoAnswer = New System.Windows.Forms.NumericUpDown()
        Me.comboComType = New System.Windows.Forms.ComboBox()
        Me.comboIrda = New System.Windows.Forms.ComboBox()
        Me.comboBaudrate = New System.Windows.Forms.ComboBox()
        Me.comboPort = New System.Windows.Forms.ComboBox()
        Me.progressFileTransfer = New System.Windows.Forms.ProgressBar()
        Me.buttonStopProtocol = New System.Windows.Forms.Button()
        Me.buttonStartProtocol = New System.Windows.Forms.Button()
        Me.buttonDeleteFiles = New System.Windows.Forms.Button()
        Me.buttonListFiles = New System.Windows.Forms.Button()
        Me.buttonPCToTerminal = New System.Windows.Forms.Button()
        Me.buttonTerminalToPC = New System.Windows.Forms.Button()
        Me.buttonGetAppVersion = New System.Windows.Forms.Button()
        Me.buttonGetOsVersion = New System.Windows.Forms.Button()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.buttonClearOptions = New System.Windows.Forms.Button()
        Me.listOptions = New System.Windows.Forms.ListBox()
        Me.buttonSetTimeDate = New System.Windows.Forms.Button()
        Me.buttonGetTimeDate = New System.Windows.Forms.Button()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.buttonClearLog = New System.Windows.Forms.Button()
        Me.listStatus = New System.Windows.Forms.ListBox()
        Me.OseComm1 = New Opticon.OseComm(Me.components)
        CType(Me.numericSuccessNoAnswer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'numericSuccessNoAnswer
        '
        Me.numericSuccessNoAnswer.Location = New System.Drawing.Point(514, 13)
        Me.numericSuccessNoAnswer.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numericSuccessNoAnswer.Name = "numericSuccessNoAnswer"
        Me.numericSuccessNoAnswer.Size = New System.Drawing.Size(72, 20)
        Me.numericSuccessNoAnswer.TabIndex = 9
        Me.numericSuccessNoAnswer.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'comboComType
        '
        Me.comboComType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboComType.FormattingEnabled = True
        Me.comboComType.Items.AddRange(New Object() {"Continuous", "Success", "No answer"})
        Me.comboComType.Location = New System.Drawing.Point(387, 12)
        Me.comboComType.Name = "comboComType"
        Me.comboComType.Size = New System.Drawing.Size(121, 21)
        Me.comboComType.TabIndex = 8
        '
        'comboIrda
        '
        Me.comboIrda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboIrda.FormattingEnabled = True
        Me.comboIrda.Items.AddRange(New Object() {"None", "Litelink", "Tekram", "ActiSys", "IRU1300"})
        Me.comboIrda.Location = New System.Drawing.Point(260, 12)
        Me.comboIrda.Name = "comboIrda"
        Me.comboIrda.Size = New System.Drawing.Size(121, 21)
        Me.comboIrda.TabIndex = 7
        '
        'comboBaudrate
        '
        Me.comboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBaudrate.FormattingEnabled = True
        Me.comboBaudrate.Items.AddRange(New Object() {"115200", "57600", "38400", "19200", "9600", "4800", "2400"})
        Me.comboBaudrate.Location = New System.Drawing.Point(133, 12)
        Me.comboBaudrate.Name = "comboBaudrate"
        Me.comboBaudrate.Size = New System.Drawing.Size(121, 21)
        Me.comboBaudrate.TabIndex = 6
        '
        'comboPort
        '
        Me.comboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPort.FormattingEnabled = True
        Me.comboPort.Location = New System.Drawing.Point(6, 12)
        Me.comboPort.Name = "comboPort"
        Me.comboPort.Size = New System.Drawing.Size(121, 21)
        Me.comboPort.TabIndex = 5
        '
        'progressFileTransfer
        '
        Me.progressFileTransfer.Location = New System.Drawing.Point(260, 39)
        Me.progressFileTransfer.Name = "progressFileTransfer"
        Me.progressFileTransfer.Size = New System.Drawing.Size(326, 23)
        Me.progressFileTransfer.TabIndex = 12
        '
        'buttonStopProtocol
        '
        Me.buttonStopProtocol.Location = New System.Drawing.Point(133, 39)
        Me.buttonStopProtocol.Name = "buttonStopProtocol"
        Me.buttonStopProtocol.Size = New System.Drawing.Size(121, 23)
        Me.buttonStopProtocol.TabIndex = 11
        Me.buttonStopProtocol.Text = "Stop OseComm"
        Me.buttonStopProtocol.UseVisualStyleBackColor = True
        '
        'buttonStartProtocol
        '
        Me.buttonStartProtocol.Location = New System.Drawing.Point(6, 39)
        Me.buttonStartProtocol.Name = "buttonStartProtocol"
        Me.buttonStartProtocol.Size = New System.Drawing.Size(121, 23)
        Me.buttonStartProtocol.TabIndex = 10
        Me.buttonStartProtocol.Text = "Start OseComm"
        Me.buttonStartProtocol.UseVisualStyleBackColor = True
        '
        'buttonDeleteFiles
        '
        Me.buttonDeleteFiles.Location = New System.Drawing.Point(122, 106)
        Me.buttonDeleteFiles.Name = "buttonDeleteFiles"
        Me.buttonDeleteFiles.Size = New System.Drawing.Size(110, 23)
        Me.buttonDeleteFiles.TabIndex = 9
        Me.buttonDeleteFiles.Text = "Delete Files"
        Me.buttonDeleteFiles.UseVisualStyleBackColor = True
        '
        'buttonListFiles
        '
        Me.buttonListFiles.Location = New System.Drawing.Point(6, 106)
        Me.buttonListFiles.Name = "buttonListFiles"
        Me.buttonListFiles.Size = New System.Drawing.Size(110, 23)
        Me.buttonListFiles.TabIndex = 8
        Me.buttonListFiles.Text = "List Files"
        Me.buttonListFiles.UseVisualStyleBackColor = True
        '
        'buttonPCToTerminal
        '
        Me.buttonPCToTerminal.Location = New System.Drawing.Point(122, 77)
        Me.buttonPCToTerminal.Name = "buttonPCToTerminal"
        Me.buttonPCToTerminal.Size = New System.Drawing.Size(110, 23)
        Me.buttonPCToTerminal.TabIndex = 7
        Me.buttonPCToTerminal.Text = "File PC->Terminal"
        Me.buttonPCToTerminal.UseVisualStyleBackColor = True
        '
        'buttonTerminalToPC
        '
        Me.buttonTerminalToPC.Location = New System.Drawing.Point(6, 77)
        Me.buttonTerminalToPC.Name = "buttonTerminalToPC"
        Me.buttonTerminalToPC.Size = New System.Drawing.Size(110, 23)
        Me.buttonTerminalToPC.TabIndex = 6
        Me.buttonTerminalToPC.Text = "File Terminal->PC"
        Me.buttonTerminalToPC.UseVisualStyleBackColor = True
        '
        'buttonGetAppVersion
        '
        Me.buttonGetAppVersion.Location = New System.Drawing.Point(122, 48)
        Me.buttonGetAppVersion.Name = "buttonGetAppVersion"
        Me.buttonGetAppVersion.Size = New System.Drawing.Size(110, 23)
        Me.buttonGetAppVersion.TabIndex = 5
        Me.buttonGetAppVersion.Text = "Get Appl. Ver."
        Me.buttonGetAppVersion.UseVisualStyleBackColor = True
        '
        'buttonGetOsVersion
        '
        Me.buttonGetOsVersion.Location = New System.Drawing.Point(6, 48)
        Me.buttonGetOsVersion.Name = "buttonGetOsVersion"
        Me.buttonGetOsVersion.Size = New System.Drawing.Size(110, 23)
        Me.buttonGetOsVersion.TabIndex = 4
        Me.buttonGetOsVersion.Text = "Get Os Version"
        Me.buttonGetOsVersion.UseVisualStyleBackColor = True
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.buttonDeleteFiles)
        Me.groupBox1.Controls.Add(Me.buttonListFiles)
        Me.groupBox1.Controls.Add(Me.buttonPCToTerminal)
        Me.groupBox1.Controls.Add(Me.buttonTerminalToPC)
        Me.groupBox1.Controls.Add(Me.buttonGetAppVersion)
        Me.groupBox1.Controls.Add(Me.buttonGetOsVersion)
        Me.groupBox1.Controls.Add(Me.buttonClearOptions)
        Me.groupBox1.Controls.Add(Me.listOptions)
        Me.groupBox1.Controls.Add(Me.buttonSetTimeDate)
        Me.groupBox1.Controls.Add(Me.buttonGetTimeDate)
        Me.groupBox1.Location = New System.Drawing.Point(6, 68)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(248, 291)
        Me.groupBox1.TabIndex = 13
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Protocol Options"
        '
        'buttonClearOptions
        '
        Me.buttonClearOptions.Location = New System.Drawing.Point(6, 262)
        Me.buttonClearOptions.Name = "buttonClearOptions"
        Me.buttonClearOptions.Size = New System.Drawing.Size(226, 23)
        Me.buttonClearOptions.TabIndex = 3
        Me.buttonClearOptions.Text = "Clear Options"
        Me.buttonClearOptions.UseVisualStyleBackColor = True
        '
        'listOptions
        '
        Me.listOptions.FormattingEnabled = True
        Me.listOptions.Location = New System.Drawing.Point(6, 135)
        Me.listOptions.Name = "listOptions"
        Me.listOptions.Size = New System.Drawing.Size(226, 121)
        Me.listOptions.TabIndex = 2
        '
        'buttonSetTimeDate
        '
        Me.buttonSetTimeDate.Location = New System.Drawing.Point(122, 19)
        Me.buttonSetTimeDate.Name = "buttonSetTimeDate"
        Me.buttonSetTimeDate.Size = New System.Drawing.Size(110, 23)
        Me.buttonSetTimeDate.TabIndex = 1
        Me.buttonSetTimeDate.Text = "Set Time Date"
        Me.buttonSetTimeDate.UseVisualStyleBackColor = True
        '
        'buttonGetTimeDate
        '
        Me.buttonGetTimeDate.Location = New System.Drawing.Point(6, 19)
        Me.buttonGetTimeDate.Name = "buttonGetTimeDate"
        Me.buttonGetTimeDate.Size = New System.Drawing.Size(110, 23)
        Me.buttonGetTimeDate.TabIndex = 0
        Me.buttonGetTimeDate.Text = "Get Time Date"
        Me.buttonGetTimeDate.UseVisualStyleBackColor = True
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.buttonClearLog)
        Me.groupBox2.Controls.Add(Me.listStatus)
        Me.groupBox2.Location = New System.Drawing.Point(260, 68)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(321, 291)
        Me.groupBox2.TabIndex = 14
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Protocol Status"
        '
        'buttonClearLog
        '
        Me.buttonClearLog.Location = New System.Drawing.Point(6, 263)
        Me.buttonClearLog.Name = "buttonClearLog"
        Me.buttonClearLog.Size = New System.Drawing.Size(309, 23)
        Me.buttonClearLog.TabIndex = 1
        Me.buttonClearLog.Text = "Clear Status Log"
        Me.buttonClearLog.UseVisualStyleBackColor = True
        '
        'listStatus
        '
        Me.listStatus.FormattingEnabled = True
        Me.listStatus.Location = New System.Drawing.Point(6, 19)
        Me.listStatus.Name = "listStatus"
        Me.listStatus.Size = New System.Drawing.Size(309, 238)
        Me.listStatus.TabIndex = 0
        '
        'OseComm1
        '
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 369)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.progressFileTransfer)
        Me.Controls.Add(Me.buttonStopProtocol)
        Me.Controls.Add(Me.buttonStartProtocol)
        Me.Controls.Add(Me.numericSuccessNoAnswer)
        Me.Controls.Add(Me.comboComType)
        Me.Controls.Add(Me.comboIrda)
        Me.Controls.Add(Me.comboBaudrate)
        Me.Controls.Add(Me.comboPort)
        Me.Name = "MainForm"
        Me.Text = "Form1"
        CType(Me.numericSuccessNoAnswer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents numericSuccessNoAnswer As System.Windows.Forms.NumericUpDown
    Private WithEvents comboComType As System.Windows.Forms.ComboBox
    Private WithEvents comboIrda As System.Windows.Forms.ComboBox
    Private WithEvents comboBaudrate As System.Windows.Forms.ComboBox
    Private WithEvents comboPort As System.Windows.Forms.ComboBox
    Private WithEvents progressFileTransfer As System.Windows.Forms.ProgressBar
    Private WithEvents buttonStopProtocol As System.Windows.Forms.Button
    Private WithEvents buttonStartProtocol As System.Windows.Forms.Button
    Private WithEvents buttonDeleteFiles As System.Windows.Forms.Button
    Private WithEvents buttonListFiles As System.Windows.Forms.Button
    Private WithEvents buttonPCToTerminal As System.Windows.Forms.Button
    Private WithEvents buttonTerminalToPC As System.Windows.Forms.Button
    Private WithEvents buttonGetAppVersion As System.Windows.Forms.Button
    Private WithEvents buttonGetOsVersion As System.Windows.Forms.Button
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents buttonClearOptions As System.Windows.Forms.Button
    Private WithEvents listOptions As System.Windows.Forms.ListBox
    Private WithEvents buttonSetTimeDate As System.Windows.Forms.Button
    Private WithEvents buttonGetTimeDate As System.Windows.Forms.Button
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents buttonClearLog As System.Windows.Forms.Button
    Private WithEvents listStatus As System.Windows.Forms.ListBox
    Friend WithEvents OseComm1 As Opticon.OseComm

End Class
