' Runs an OseComm link to an Opticon terminal from a Windows form: the user picks port, baud rate,
' IrDA adapter and communication type, queues terminal tasks, and then starts the protocol. Each
' task button queues one task on OseComm1 and mirrors it as a text line in listOptions, which the
' clear button empties together with the task list. While the protocol runs, the setting controls
' are locked, and Stop unlocks them. OseComm events send connection, progress and status text back
' into listStatus and the progress bar, newest status at the top.
Imports Opticon
Imports System.IO.Ports

Public Partial Class MainForm
    Public Sub New()
        '
        ' The Me.InitializeComponent call is required for Windows Forms designer support.
        '
        Me.InitializeComponent()
    End Sub

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Add all Serial ports to the Combobox.
        Me.comboPort.Items.AddRange(SerialPort.GetPortNames())
        ' Select default settings
        If Me.comboPort.Items.Count > 0 Then
            ' Selecting index 0 in an empty combo box would throw, so the port is only preselected
            ' when at least one serial port was found.
            Me.comboPort.SelectedIndex = 0
        End If
        Me.comboBaudrate.SelectedIndex = 0
        Me.comboIrda.SelectedIndex = 1
        Me.comboComType.SelectedIndex = 0
        ' Comm type index 0 is the default, and numericSuccessNoAnswer is only editable for other
        ' comm types, so it starts disabled.
        Me.numericSuccessNoAnswer.Enabled = False
        Me.buttonStopProtocol.Enabled = False
    End Sub

    Private Sub comboComType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboComType.SelectedIndexChanged
        ' The numeric value is passed to StartProtocol whatever the comm type; this handler only
        ' controls whether the user can edit it.
        If Me.comboComType.SelectedIndex = 0 Then
            Me.numericSuccessNoAnswer.Enabled = False
        Else
            Me.numericSuccessNoAnswer.Enabled = True
        End If
    End Sub

    Private Sub buttonStartProtocol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonStartProtocol.Click
        ' Does nothing while a protocol is already running, or when no port is selected, which is
        ' always the case if no serial ports were found at load.
        If OseComm1.IsProtocolRunning Then
            Exit Sub
        End If
        If Me.comboPort.SelectedItem Is Nothing Then
            Exit Sub
        End If
        ' Save current settings
        Dim selectedPort As String = Me.comboPort.SelectedItem.ToString()
        ' Takes every character after the first three as the port number, so "COM3" gives 3; a
        ' port name without a numeric tail makes Convert.ToInt16 throw.
        OseComm1.COMport = Convert.ToInt16(selectedPort.Substring(3))
        ' The item text is parsed as an integer and used as the numeric value of OseComm.Baud, so
        ' the combo items must match that enum's values.
        OseComm1.Baudrate = CType(Convert.ToInt32(Me.comboBaudrate.SelectedItem.ToString()), OseComm.Baud)
        ' The combo's item order must follow OseComm.IrdaDevice, since the selected index is cast
        ' straight to that enum.
        OseComm1.IrdaAdapter = CType(Me.comboIrda.SelectedIndex, OseComm.IrdaDevice)
        ' Start the protocol
        If OseComm1.StartProtocol(CType(Me.comboComType.SelectedIndex, OseComm.CommType), Convert.ToInt32(Me.numericSuccessNoAnswer.Value)) Then
            ' Reflect changes in the form.
            Me.buttonStopProtocol.Enabled = True
            ' The settings are locked only when StartProtocol returns True; on False the form
            ' stays editable and nothing else changes.
            Me.buttonStartProtocol.Enabled = False
            Me.comboPort.Enabled = False
            Me.comboBaudrate.Enabled = False
            Me.comboIrda.Enabled = False
            Me.comboComType.Enabled = False
            Me.numericSuccessNoAnswer.Enabled = False
        End If
    End Sub

    Private Sub buttonStopProtocol_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonStopProtocol.Click
        OseComm1.StopProtocol()
        ' Set default values 
        Me.progressFileTransfer.Value = 0
        ' change settings in form.
        Me.buttonStopProtocol.Enabled = False
        ' The controls re-enabled here are the ones Start locked; the progress bar goes back to 0
        ' for the next run.
        Me.buttonStartProtocol.Enabled = True
        Me.comboPort.Enabled = True
        Me.comboBaudrate.Enabled = True
        Me.comboIrda.Enabled = True
        Me.comboComType.Enabled = True
        ' Follows the same rule as comboComType_SelectedIndexChanged, so the numeric box stays
        ' disabled for comm type index 0.
        If Me.comboComType.SelectedIndex <> 0 Then
            Me.numericSuccessNoAnswer.Enabled = True
        End If
    End Sub

#Region "Protocol commands"
    Private Sub buttonGetTimeDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonGetTimeDate.Click
        ' The list entry appears only when the task was accepted; the set-time, OS-version and
        ' application-version buttons add their entry without checking any result.
        If OseComm1.AddGetTerminalTimeDate(OseComm.TimeDateFmt.LocalTimeDate) Then
            Me.listOptions.Items.Add("Get Time Date")
        End If
    End Sub

    Private Sub buttonSetTimeDate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonSetTimeDate.Click
        OseComm1.AddSetLocalTimeDate()
        Me.listOptions.Items.Add("Set Time Date")
    End Sub

    Private Sub buttonClearOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonClearOptions.Click
        ' Both are cleared together so that listOptions keeps showing exactly the tasks that are
        ' queued.
        OseComm1.ClearProtocolTaskList()
        Me.listOptions.Items.Clear()
    End Sub

    Private Sub buttonGetOsVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonGetOsVersion.Click
        OseComm1.AddGetTerminalOSVersion()
        Me.listOptions.Items.Add("Get OS Version")
    End Sub

    Private Sub buttonGetAppVersion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonGetAppVersion.Click
        OseComm1.AddGetTerminalApplicationVersion()
        Me.listOptions.Items.Add("Get Application version")
    End Sub

    Private Sub buttonTerminalToPC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonTerminalToPC.Click
        Using receiveForm As New FileForm()
            receiveForm.FormText = "Send File From Terminal to PC"
            ' Only the receive direction sets UseDownType, and only this handler passes
            ' receiveForm.DownloadType on to OseComm.
            receiveForm.UseDownType = True
            ' Cancelling the dialog queues nothing. Using disposes the dialog after its values
            ' have been read.
            If receiveForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If OseComm1.AddReceiveFileFromTerminal(receiveForm.PcFilename, CType(receiveForm.DownloadType, OseComm.DownType), receiveForm.TerminalFilename, CShort(receiveForm.TerminalDrive), receiveForm.ContinueWhenNotAvailable) Then
                    Me.listOptions.Items.Add("Send file from Terminal To PC")
                Else
                    MessageBox.Show("Error in settings to receive file from Terminal", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Using
    End Sub

    Private Sub buttonPCToTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonPCToTerminal.Click
        Using sendForm As New FileForm()
            sendForm.FormText = "Send File From PC to Terminal"
            If sendForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If OseComm1.AddTransmitFileToTerminal(sendForm.PcFilename, sendForm.TerminalFilename, CShort(sendForm.TerminalDrive), sendForm.ContinueWhenNotAvailable) Then
                    Me.listOptions.Items.Add("Send file from PC to Terminal")
                Else
                    MessageBox.Show("Error in settings to send file to Terminal", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Using
    End Sub

    Private Sub buttonListFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonListFiles.Click
        Using listFilesForm As New QueryForm()
            listFilesForm.FormText = "List Files"
            ' The dialog opens with the wildcard "*.*" filled in, which the user can change before
            ' confirming.
            listFilesForm.TerminalFilename = "*.*" ' use default value
            If listFilesForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If OseComm1.AddGetTerminalFileList(listFilesForm.TerminalFilename, CShort(listFilesForm.TerminalDrive)) Then
                    Me.listOptions.Items.Add("List files")
                Else
                    MessageBox.Show("Error in settings for List Files", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Using
    End Sub

    Private Sub buttonDeleteFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonDeleteFiles.Click
        Using deleteFilesForm As New QueryForm()
            deleteFilesForm.FormText = "Delete Files"
            ' Uses the same QueryForm pattern as List Files, and the drive is converted to Short
            ' as in the file-transfer handlers.
            deleteFilesForm.TerminalFilename = "*.*" ' use default value
            If deleteFilesForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                If OseComm1.AddDeleteTerminalFiles(deleteFilesForm.TerminalFilename, CShort(deleteFilesForm.TerminalDrive)) Then
                    Me.listOptions.Items.Add("Delete files")
                Else
                    MessageBox.Show("Error in settings for Delete Files", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Using
    End Sub
#End Region

    Private Sub buttonClearLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonClearLog.Click
        Me.listStatus.Items.Clear()
    End Sub

#Region "OseComm Events"
    Private Sub OseComm1_Connected(ByVal sender As Object, ByVal e As Opticon.ConnectedEventArgs) Handles OseComm1.Connected
        ' Inserting at index 0 puts the newest entry at the top of the log.
        Me.listStatus.Items.Insert(0, String.Format("Connected to ID: {0}", e.TerminalID))
    End Sub

    Private Sub OseComm1_Progress(ByVal sender As Object, ByVal e As Opticon.ProgressEventArgs) Handles OseComm1.Progress
        ' e.Progress is written straight to the bar, so it must lie within the bar's Minimum and
        ' Maximum, or ProgressBar.Value throws.
        Me.progressFileTransfer.Value = e.Progress
    End Sub

    Private Sub OseComm1_StatusInformation(ByVal sender As Object, ByVal e As Opticon.StatusInformationEventArgs) Handles OseComm1.StatusInformation
        ' Status 240 also opens a modal error box; the information text is still logged below.
        If e.Status = 240 Then
            MessageBox.Show("COM port could not be opened or is no longer available", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Me.listStatus.Items.Insert(0, e.Information)
    End Sub
#End Region
End Class
