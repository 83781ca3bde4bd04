/*
 * Lets the user set up and drive an OseComm component from a Windows Forms window. The user picks
 * port, speed, adapter and mode, then starts or stops the protocol. Task buttons queue work on the
 * component's task list, and listOptions keeps a text copy of what was queued. The component's
 * Connected, Progress and StatusInformation events feed back into the status list and the progress
 * bar. Starting locks the settings controls and stopping unlocks them; a port-unavailable status
 * runs the same stop path.
 */
#region

using System;
using System.IO.Ports;
using System.Windows.Forms;
using Opticon;

#endregion

namespace OseCommApp.CSharp
{
    public class MainForm : Form
    {
        /// <summary>
        /// Status code checked in oseComm1_StatusInformation; when it arrives the form stops the
        /// protocol and shows an error box.
        /// </summary>
        private const int StatusComPortUnavailable = 240;

        /// <summary>
        /// oseComm1 is created with this container, so disposing the container in Dispose also
        /// disposes the component.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        public MainForm()
        {
            InitializeComponent();
        }

        #region Fields

        /// <summary>
        /// Holds the connection settings and the queued tasks, and raises the events handled at the
        /// end of this class.
        /// </summary>
        private OseComm oseComm1;
        private ComboBox comboPort;
        private ComboBox comboBaudrate;
        private ComboBox comboIrda;
        private ComboBox comboComType;
        private NumericUpDown numericSuccessNoAnswer;
        private Button buttonStartProtocol;
        private Button buttonStopProtocol;
        private GroupBox groupBox1;
        private Button buttonSetTimeDate;
        private Button buttonGetTimeDate;
        private Button buttonClearOptions;
        private ListBox listOptions;
        private Button buttonGetAppVersion;
        private Button buttonGetOsVersion;
        private Button buttonPCToTerminal;
        private Button buttonTerminalToPC;
        private Button buttonDeleteFiles;
        private Button buttonListFiles;
        private ProgressBar progressFileTransfer;
        private GroupBox groupBox2;
        private Button buttonClearLog;
        private ListBox listStatus;
        private Button buttonGetVariables;
        private Button buttonSetVariable;

        #endregion

        #region Dispose

        /// <summary>
        /// The container is disposed only on an explicit Dispose call, not when called from a
        /// finalizer with disposing false.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                    components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

        #region Windows Form Designer generated code

        /// <summary>
        /// Every combo box is DropDownList, so SelectedItem is always one of the listed items. The
        /// order of the comboIrda and comboComType items matters because their indexes are cast to
        /// enums when the protocol starts. The numeric box has a minimum of 1.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.comboPort = new System.Windows.Forms.ComboBox();
            this.comboBaudrate = new System.Windows.Forms.ComboBox();
            this.comboIrda = new System.Windows.Forms.ComboBox();
            this.comboComType = new System.Windows.Forms.ComboBox();
            this.numericSuccessNoAnswer = new System.Windows.Forms.NumericUpDown();
            this.buttonStartProtocol = new System.Windows.Forms.Button();
            this.buttonStopProtocol = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.buttonDeleteFiles = new System.Windows.Forms.Button();
            this.buttonListFiles = new System.Windows.Forms.Button();
            this.buttonPCToTerminal = new System.Windows.Forms.Button();
            this.buttonTerminalToPC = new System.Windows.Forms.Button();
            this.buttonGetAppVersion = new System.Windows.Forms.Button();
            this.buttonGetOsVersion = new System.Windows.Forms.Button();
            this.buttonClearOptions = new System.Windows.Forms.Button();
            this.listOptions = new System.Windows.Forms.ListBox();
            this.buttonSetTimeDate = new System.Windows.Forms.Button();
            this.buttonGetTimeDate = new System.Windows.Forms.Button();
            this.progressFileTransfer = new System.Windows.Forms.ProgressBar();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.buttonClearLog = new System.Windows.Forms.Button();
            this.listStatus = new System.Windows.Forms.ListBox();
            this.buttonSetVariable = new System.Windows.Forms.Button();
            this.buttonGetVariables = new System.Windows.Forms.Button();
            this.oseComm1 = new Opticon.OseComm(this.components);
            ((System.ComponentModel.ISupportInitialize)(this.numericSuccessNoAnswer)).BeginInit();
            this.groupBox1.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // comboPort
            // 
            this.comboPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboPort.FormattingEnabled = true;
            this.comboPort.Location = new System.Drawing.Point(12, 12);
            this.comboPort.Name = "comboPort";
            this.comboPort.Size = new System.Drawing.Size(121, 21);
            this.comboPort.TabIndex = 0;
            // 
            // comboBaudrate
            // 
            this.comboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboBaudrate.FormattingEnabled = true;
            this.comboBaudrate.Items.AddRange(new object[] {
            "115200",
            "57600",
            "38400",
            "19200",
            "9600",
            "4800",
            "2400"});
            this.comboBaudrate.Location = new System.Drawing.Point(139, 12);
            this.comboBaudrate.Name = "comboBaudrate";
            this.comboBaudrate.Size = new System.Drawing.Size(121, 21);
            this.comboBaudrate.TabIndex = 1;
            // 
            // comboIrda
            // 
            this.comboIrda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboIrda.FormattingEnabled = true;
            this.comboIrda.Items.AddRange(new object[] {
            "None",
            "Litelink",
            "Tekram",
            "ActiSys",
            "IRU1300"});
            this.comboIrda.Location = new System.Drawing.Point(266, 12);
            this.comboIrda.Name = "comboIrda";
            this.comboIrda.Size = new System.Drawing.Size(121, 21);
            this.comboIrda.TabIndex = 2;
            // 
            // comboComType
            // 
            this.comboComType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.comboComType.FormattingEnabled = true;
            this.comboComType.Items.AddRange(new object[] {
            "Continuous",
            "Success",
            "No answer"});
            this.comboComType.Location = new System.Drawing.Point(393, 12);
            this.comboComType.Name = "comboComType";
            this.comboComType.Size = new System.Drawing.Size(121, 21);
            this.comboComType.TabIndex = 3;
            this.comboComType.SelectedIndexChanged += new System.EventHandler(this.comboComType_SelectedIndexChanged);
            // 
            // numericSuccessNoAnswer
            // 
            this.numericSuccessNoAnswer.Location = new System.Drawing.Point(520, 13);
            this.numericSuccessNoAnswer.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.numericSuccessNoAnswer.Name = "numericSuccessNoAnswer";
            this.numericSuccessNoAnswer.Size = new System.Drawing.Size(72, 20);
            this.numericSuccessNoAnswer.TabIndex = 4;
            this.numericSuccessNoAnswer.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            // 
            // buttonStartProtocol
            // 
            this.buttonStartProtocol.Location = new System.Drawing.Point(12, 39);
            this.buttonStartProtocol.Name = "buttonStartProtocol";
            this.buttonStartProtocol.Size = new System.Drawing.Size(121, 23);
            this.buttonStartProtocol.TabIndex = 5;
            this.buttonStartProtocol.Text = "Start OseComm";
            this.buttonStartProtocol.UseVisualStyleBackColor = true;
            this.buttonStartProtocol.Click += new System.EventHandler(this.buttonStartProtocol_Click);
            // 
            // buttonStopProtocol
            // 
            this.buttonStopProtocol.Location = new System.Drawing.Point(139, 39);
            this.buttonStopProtocol.Name = "buttonStopProtocol";
            this.buttonStopProtocol.Size = new System.Drawing.Size(121, 23);
            this.buttonStopProtocol.TabIndex = 6;
            this.buttonStopProtocol.Text = "Stop OseComm";
            this.buttonStopProtocol.UseVisualStyleBackColor = true;
            this.buttonStopProtocol.Click += new System.EventHandler(this.buttonStopProtocol_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.buttonGetVariables);
            this.groupBox1.Controls.Add(this.buttonSetVariable);
            this.groupBox1.Controls.Add(this.buttonDeleteFiles);
            this.groupBox1.Controls.Add(this.buttonListFiles);
            this.groupBox1.Controls.Add(this.buttonPCToTerminal);
            this.groupBox1.Controls.Add(this.buttonTerminalToPC);
            this.groupBox1.Controls.Add(this.buttonGetAppVersion);
            this.groupBox1.Controls.Add(this.buttonGetOsVersion);
            this.groupBox1.Controls.Add(this.buttonClearOptions);
            this.groupBox1.Controls.Add(this.listOptions);
            this.groupBox1.Controls.Add(this.buttonSetTimeDate);
            this.groupBox1.Controls.Add(this.buttonGetTimeDate);
            this.groupBox1.Location = new System.Drawing.Point(12, 68);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(248, 321);
            this.groupBox1.TabIndex = 7;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Protocol Options";
            // 
            // buttonDeleteFiles
            // 
            this.buttonDeleteFiles.Location = new System.Drawing.Point(122, 106);
            this.buttonDeleteFiles.Name = "buttonDeleteFiles";
            this.buttonDeleteFiles.Size = new System.Drawing.Size(110, 23);
            this.buttonDeleteFiles.TabIndex = 9;
            this.buttonDeleteFiles.Text = "Delete Files";
            this.buttonDeleteFiles.UseVisualStyleBackColor = true;
            this.buttonDeleteFiles.Click += new System.EventHandler(this.buttonDeleteFiles_Click);
            // 
            // buttonListFiles
            // 
            this.buttonListFiles.Location = new System.Drawing.Point(6, 106);
            this.buttonListFiles.Name = "buttonListFiles";
            this.buttonListFiles.Size = new System.Drawing.Size(110, 23);
            this.buttonListFiles.TabIndex = 8;
            this.buttonListFiles.Text = "List Files";
            this.buttonListFiles.UseVisualStyleBackColor = true;
            this.buttonListFiles.Click += new System.EventHandler(this.buttonListFiles_Click);
            // 
            // buttonPCToTerminal
            // 
            this.buttonPCToTerminal.Location = new System.Drawing.Point(122, 77);
            this.buttonPCToTerminal.Name = "buttonPCToTerminal";
            this.buttonPCToTerminal.Size = new System.Drawing.Size(110, 23);
            this.buttonPCToTerminal.TabIndex = 7;
            this.buttonPCToTerminal.Text = "File PC->Terminal";
            this.buttonPCToTerminal.UseVisualStyleBackColor = true;
            this.buttonPCToTerminal.Click += new System.EventHandler(this.buttonPCToTerminal_Click);
            // 
            // buttonTerminalToPC
            // 
            this.buttonTerminalToPC.Location = new System.Drawing.Point(6, 77);
            this.buttonTerminalToPC.Name = "buttonTerminalToPC";
            this.buttonTerminalToPC.Size = new System.Drawing.Size(110, 23);
            this.buttonTerminalToPC.TabIndex = 6;
            this.buttonTerminalToPC.Text = "File Terminal->PC";
            this.buttonTerminalToPC.UseVisualStyleBackColor = true;
            this.buttonTerminalToPC.Click += new System.EventHandler(this.buttonTerminalToPC_Click);
            // 
            // buttonGetAppVersion
            // 
            this.buttonGetAppVersion.Location = new System.Drawing.Point(122, 48);
            this.buttonGetAppVersion.Name = "buttonGetAppVersion";
            this.buttonGetAppVersion.Size = new System.Drawing.Size(110, 23);
            this.buttonGetAppVersion.TabIndex = 5;
            this.buttonGetAppVersion.Text = "Get Appl. Ver.";
            this.buttonGetAppVersion.UseVisualStyleBackColor = true;
            this.buttonGetAppVersion.Click += new System.EventHandler(this.buttonGetAppVersion_Click);
            // 
            // buttonGetOsVersion
            // 
            this.buttonGetOsVersion.Location = new System.Drawing.Point(6, 48);
            this.buttonGetOsVersion.Name = "buttonGetOsVersion";
            this.buttonGetOsVersion.Size = new System.Drawing.Size(110, 23);
            this.buttonGetOsVersion.TabIndex = 4;
            this.buttonGetOsVersion.Text = "Get Os Version";
            this.buttonGetOsVersion.UseVisualStyleBackColor = true;
            this.buttonGetOsVersion.Click += new System.EventHandler(this.buttonGetOsVersion_Click);
            // 
            // buttonClearOptions
            // 
            this.buttonClearOptions.Location = new System.Drawing.Point(6, 291);
            this.buttonClearOptions.Name = "buttonClearOptions";
            this.buttonClearOptions.Size = new System.Drawing.Size(226, 23);
            this.buttonClearOptions.TabIndex = 3;
            this.buttonClearOptions.Text = "Clear Options";
            this.buttonClearOptions.UseVisualStyleBackColor = true;
            this.buttonClearOptions.Click += new System.EventHandler(this.buttonClearOptions_Click);
            // 
            // listOptions
            // 
            this.listOptions.FormattingEnabled = true;
            this.listOptions.Location = new System.Drawing.Point(6, 164);
            this.listOptions.Name = "listOptions";
            this.listOptions.Size = new System.Drawing.Size(226, 121);
            this.listOptions.TabIndex = 2;
            // 
            // buttonSetTimeDate
            // 
            this.buttonSetTimeDate.Location = new System.Drawing.Point(122, 19);
            this.buttonSetTimeDate.Name = "buttonSetTimeDate";
            this.buttonSetTimeDate.Size = new System.Drawing.Size(110, 23);
            this.buttonSetTimeDate.TabIndex = 1;
            this.buttonSetTimeDate.Text = "Set Time Date";
            this.buttonSetTimeDate.UseVisualStyleBackColor = true;
            this.buttonSetTimeDate.Click += new System.EventHandler(this.buttonSetTimeDate_Click);
            // 
            // buttonGetTimeDate
            // 
            this.buttonGetTimeDate.Location = new System.Drawing.Point(6, 19);
            this.buttonGetTimeDate.Name = "buttonGetTimeDate";
            this.buttonGetTimeDate.Size = new System.Drawing.Size(110, 23);
            this.buttonGetTimeDate.TabIndex = 0;
            this.buttonGetTimeDate.Text = "Get Time Date";
            this.buttonGetTimeDate.UseVisualStyleBackColor = true;
            this.buttonGetTimeDate.Click += new System.EventHandler(this.buttonGetTimeDate_Click);
            // 
            // progressFileTransfer
            // 
            this.progressFileTransfer.Location = new System.Drawing.Point(266, 39);
            this.progressFileTransfer.Name = "progressFileTransfer";
            this.progressFileTransfer.Size = new System.Drawing.Size(326, 23);
            this.progressFileTransfer.TabIndex = 8;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.buttonClearLog);
            this.groupBox2.Controls.Add(this.listStatus);
            this.groupBox2.Location = new System.Drawing.Point(266, 68);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(321, 321);
            this.groupBox2.TabIndex = 9;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Protocol Status";
            // 
            // buttonClearLog
            // 
            this.buttonClearLog.Location = new System.Drawing.Point(6, 291);
            this.buttonClearLog.Name = "buttonClearLog";
            this.buttonClearLog.Size = new System.Drawing.Size(309, 23);
            this.buttonClearLog.TabIndex = 1;
            this.buttonClearLog.Text = "Clear Status Log";
            this.buttonClearLog.UseVisualStyleBackColor = true;
            this.buttonClearLog.Click += new System.EventHandler(this.buttonClearLog_Click);
            // 
            // listStatus
            // 
            this.listStatus.FormattingEnabled = true;
            this.listStatus.Location = new System.Drawing.Point(6, 19);
            this.listStatus.Name = "listStatus";
            this.listStatus.Size = new System.Drawing.Size(309, 264);
            this.listStatus.TabIndex = 0;
            // 
            // buttonSetVariable
            // 
            this.buttonSetVariable.Location = new System.Drawing.Point(6, 135);
            this.buttonSetVariable.Name = "buttonSetVariable";
            this.buttonSetVariable.Size = new System.Drawing.Size(110, 23);
            this.buttonSetVariable.TabIndex = 10;
            this.buttonSetVariable.Text = "Set Variable";
            this.buttonSetVariable.UseVisualStyleBackColor = true;
            this.buttonSetVariable.Click += new System.EventHandler(this.buttonSetVariable_Click);
            // 
            // buttonGetVariables
            // 
            this.buttonGetVariables.Location = new System.Drawing.Point(122, 135);
            this.buttonGetVariables.Name = "buttonGetVariables";
            this.buttonGetVariables.Size = new System.Drawing.Size(110, 23);
            this.buttonGetVariables.TabIndex = 11;
            this.buttonGetVariables.Text = "Get Variable(s)";
            this.buttonGetVariables.UseVisualStyleBackColor = true;
            this.buttonGetVariables.Click += new System.EventHandler(this.buttonGetVariables_Click);
            // 
            // oseComm1
            // 
            this.oseComm1.StatusInformation += new Opticon.StatusInformationEventHandler(this.oseComm1_StatusInformation);
            this.oseComm1.Progress += new Opticon.ProgressEventHandler(this.oseComm1_Progress);
            this.oseComm1.Connected += new Opticon.ConnectedEventHandler(this.oseComm1_Connected);
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(599, 403);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.progressFileTransfer);
            this.Controls.Add(this.groupBox1);
            this.Controls.Add(this.buttonStopProtocol);
            this.Controls.Add(this.buttonStartProtocol);
            this.Controls.Add(this.numericSuccessNoAnswer);
            this.Controls.Add(this.comboComType);
            this.Controls.Add(this.comboIrda);
            this.Controls.Add(this.comboBaudrate);
            this.Controls.Add(this.comboPort);
            this.Name = "MainForm";
            this.Text = "Form1";
            this.Load += new System.EventHandler(this.MainForm_Load);
            ((System.ComponentModel.ISupportInitialize)(this.numericSuccessNoAnswer)).EndInit();
            this.groupBox1.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        private void MainForm_Load(object sender, EventArgs e)
        {
            // With no serial ports nothing is selected, and buttonStartProtocol_Click then returns
            // without doing anything.
            comboPort.Items.AddRange(SerialPort.GetPortNames());
            if (comboPort.Items.Count > 0)
                comboPort.SelectedIndex = 0;
            // Defaults are 115200 baud, the adapter at index 1 ("Litelink") and Continuous mode.
            comboBaudrate.SelectedIndex = 0;
            comboIrda.SelectedIndex = 1;
            comboComType.SelectedIndex = 0;
            // The count box is disabled because Continuous is selected. Stop stays disabled until
            // a start succeeds.
            numericSuccessNoAnswer.Enabled = false;
            buttonStopProtocol.Enabled = false;
        }

        private void comboComType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Index 0 is Continuous, so the count is editable only for the Success and No answer
            // modes.
            if (comboComType.SelectedIndex == 0)
                numericSuccessNoAnswer.Enabled = false;
            else
                numericSuccessNoAnswer.Enabled = true;
        }

        #region Protocol buttons

        private void buttonStartProtocol_Click(object sender, EventArgs e)
        {
            // Does nothing if the component already runs or no port is chosen.
            if (oseComm1.IsProtocolRunning) return;
            if (comboPort.SelectedItem == null) return;

            string comPort = comboPort.SelectedItem.ToString();
            // Drops the first three characters of the port name, so "COM4" gives 4 and "COM12"
            // gives 12.
            oseComm1.COMport = Convert.ToInt16(comPort.Substring(3));
            // The listed speed text becomes the enum value itself, so "57600" is cast as
            // (Baud)57600.
            oseComm1.Baudrate = (OseComm.Baud) Convert.ToInt32(comboBaudrate.SelectedItem.ToString());
            // Adapter and mode are taken from list positions, so reordering those items changes
            // which enum value is sent.
            oseComm1.IrdaAdapter = (OseComm.IrdaDevice) comboIrda.SelectedIndex;

            // The count is passed even in Continuous mode. The settings are locked only if
            // StartProtocol returns true; otherwise the form stays editable.
            if (
                oseComm1.StartProtocol((OseComm.CommType) comboComType.SelectedIndex,
                                       (int) numericSuccessNoAnswer.Value))
            {
                buttonStopProtocol.Enabled = true;
                buttonStartProtocol.Enabled = false;
                comboPort.Enabled = false;
                comboBaudrate.Enabled = false;
                comboIrda.Enabled = false;
                comboComType.Enabled = false;
                numericSuccessNoAnswer.Enabled = false;
            }
        }

        private void buttonStopProtocol_Click(object sender, EventArgs e)
        {
            // The status handler also calls this method with a null sender to tear down after a
            // port failure.
            oseComm1.StopProtocol();
            progressFileTransfer.Value = 0;
            buttonStopProtocol.Enabled = false;
            buttonStartProtocol.Enabled = true;
            comboPort.Enabled = true;
            comboBaudrate.Enabled = true;
            comboIrda.Enabled = true;
            comboComType.Enabled = true;
            // Re-enables the count box only for the non-Continuous modes, the same rule the mode
            // handler uses.
            if (comboComType.SelectedIndex != 0)
                numericSuccessNoAnswer.Enabled = true;
        }

        #endregion

        #region Option buttons

        private void buttonGetTimeDate_Click(object sender, EventArgs e)
        {
            // The list entry appears only when the component accepts the task.
            if (oseComm1.AddGetTerminalTimeDate(OseComm.TimeDateFmt.LocalTimeDate))
                listOptions.Items.Add("Get Time Date");
        }

        private void buttonSetTimeDate_Click(object sender, EventArgs e)
        {
            // The list entry is added right after the call, whatever the call returns.
            oseComm1.AddSetLocalTimeDate();
            listOptions.Items.Add("Set Time Date");
        }

        private void buttonClearOptions_Click(object sender, EventArgs e)
        {
            // Clears the component's queue and the on-screen copy together so the two stay in
            // step.
            oseComm1.ClearProtocolTaskList();
            listOptions.Items.Clear();
        }

        private void buttonGetOsVersion_Click(object sender, EventArgs e)
        {
            oseComm1.AddGetTerminalOSVersion();
            listOptions.Items.Add("Get OS Version");
        }

        private void buttonGetAppVersion_Click(object sender, EventArgs e)
        {
            oseComm1.AddGetTerminalApplicationVersion();
            listOptions.Items.Add("Get Application version");
        }

        private void buttonTerminalToPC_Click(object sender, EventArgs e)
        {
            // UseDownType shows the download type choice in the dialog; its value and the drive
            // are cast to OseComm.DownType and short for the component.
            using var dlg = new FileForm
                          {
                              FormText = "Send File From Terminal to PC",
                              UseDownType = true
                          };
            // Cancelling the dialog queues nothing. A rejected task shows an error instead of a
            // list entry.
            if (dlg.ShowDialog() != DialogResult.OK) return;
            if (oseComm1.AddReceiveFileFromTerminal(dlg.PcFilename,
                                                    (OseComm.DownType) dlg.DownloadType,
                                                    dlg.TerminalFilename,
                                                    (short) dlg.TerminalDrive,
                                                    dlg.ContinueWhenNotAvailable))
                listOptions.Items.Add("Send file from Terminal To PC");
            else
                MessageBox.Show("Error in settings to receive file from Terminal", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        private void buttonPCToTerminal_Click(object sender, EventArgs e)
        {
            using var dlg = new FileForm
                          {
                              FormText = "Send File From PC to Terminal"
                          };
            if (dlg.ShowDialog() != DialogResult.OK) return;
            if (oseComm1.AddTransmitFileToTerminal(dlg.PcFilename, dlg.TerminalFilename, (short) dlg.TerminalDrive,
                                                   dlg.ContinueWhenNotAvailable))
                listOptions.Items.Add("Send file from PC to Terminal");
            else
                MessageBox.Show("Error in settings to send file to Terminal", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        private void buttonListFiles_Click(object sender, EventArgs e)
        {
            // Starts the filename pattern at "*.*" so that, by default, all files on the chosen
            // drive are listed.
            using var dlg = new QueryForm
                          {
                              FormText = "List Files",
                              TerminalFilename = "*.*"
                          };
            if (dlg.ShowDialog() != DialogResult.OK) return;
            if (oseComm1.AddGetTerminalFileList(dlg.TerminalFilename, (short) dlg.TerminalDrive))
                listOptions.Items.Add("List files");
            else
                MessageBox.Show("Error in settings for List Files", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        private void buttonDeleteFiles_Click(object sender, EventArgs e)
        {
            // Uses the same query dialog and "*.*" default as listing, but queues a delete of the
            // matching files.
            using var dlg = new QueryForm
                          {
                              FormText = "Delete Files",
                              TerminalFilename = "*.*"
                          };
            if (dlg.ShowDialog() != DialogResult.OK) return;
            if (oseComm1.AddDeleteTerminalFiles(dlg.TerminalFilename, (short) dlg.TerminalDrive))
                listOptions.Items.Add("Delete files");
            else
                MessageBox.Show("Error in settings for Delete Files", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        private void buttonClearLog_Click(object sender, EventArgs e)
        {
            listStatus.Items.Clear();
        }

        #endregion

        #region oseComm events

        private void oseComm1_Connected(object sender, ConnectedEventArgs e)
        {
            // Inserting at index 0 keeps the newest message at the top of the log.
            listStatus.Items.Insert(0, string.Format("Connected to ID: {0}", e.TerminalID));
        }

        private void oseComm1_Progress(object sender, ProgressEventArgs e)
        {
            // The designer sets no range on the bar, so it uses the ProgressBar default of 0 to
            // 100.
            progressFileTransfer.Value = e.Progress;
        }

        private void oseComm1_StatusInformation(object sender, StatusInformationEventArgs e)
        {
            // Every status message is logged newest first before the code is checked.
            listStatus.Items.Insert(0, e.Information);
            if (e.Status == StatusComPortUnavailable)
            {
                // Runs the Stop button's logic so the component is stopped and the controls are
                // unlocked before the message box blocks.
                buttonStopProtocol_Click(null, new EventArgs());
                MessageBox.Show("COM port could not be opened or is no longer available", "Error",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
            }
        }

        #endregion

        #region Variable handling

        private void buttonSetVariable_Click(object sender, EventArgs e)
        {
            // IsSetVariable true makes the dialog ask for a key and a value.
            using var dlg = new VariablesForm
                          {
                              FormText = "Set variable",
                              IsSetVariable = true
                          };
            if (dlg.ShowDialog() != DialogResult.OK) return;

            if (oseComm1.AddSetVariable(dlg.VariableKey, dlg.VariableValue))
                listOptions.Items.Add("Set variable");
            else
                MessageBox.Show("Error in settings for Set Variable", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        private void buttonGetVariables_Click(object sender, EventArgs e)
        {
            // In get mode the dialog supplies a key, whether to include the terminal ID, and a
            // data format; all three go to AddGetVariables.
            using var dlg = new VariablesForm
                          {
                              FormText = "Get variable(s)",
                              IsSetVariable = false
                          };
            if (dlg.ShowDialog() != DialogResult.OK) return;
            if (oseComm1.AddGetVariables(dlg.VariableKey, dlg.IncludeTerminalID, dlg.VariableDataFormat))
                listOptions.Items.Add("Get variable(s)");
            else
                MessageBox.Show("Error in settings for Get Variable(s)", "Error", MessageBoxButtons.OK,
                                MessageBoxIcon.Error);
        }

        #endregion
    }
}
