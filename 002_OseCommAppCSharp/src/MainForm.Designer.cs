namespace OseCommApp.CSharp
{
    partial class MainForm
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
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
            this.groupBox1.Size = new System.Drawing.Size(248, 291);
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
            this.buttonClearOptions.Location = new System.Drawing.Point(6, 262);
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
            this.listOptions.Location = new System.Drawing.Point(6, 135);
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
            this.groupBox2.Size = new System.Drawing.Size(321, 291);
            this.groupBox2.TabIndex = 9;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Protocol Status";
            // 
            // buttonClearLog
            // 
            this.buttonClearLog.Location = new System.Drawing.Point(6, 263);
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
            this.listStatus.Size = new System.Drawing.Size(309, 238);
            this.listStatus.TabIndex = 0;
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
            this.ClientSize = new System.Drawing.Size(599, 371);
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

        private Opticon.OseComm oseComm1;
        private System.Windows.Forms.ComboBox comboPort;
        private System.Windows.Forms.ComboBox comboBaudrate;
        private System.Windows.Forms.ComboBox comboIrda;
        private System.Windows.Forms.ComboBox comboComType;
        private System.Windows.Forms.NumericUpDown numericSuccessNoAnswer;
        private System.Windows.Forms.Button buttonStartProtocol;
        private System.Windows.Forms.Button buttonStopProtocol;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Button buttonSetTimeDate;
        private System.Windows.Forms.Button buttonGetTimeDate;
        private System.Windows.Forms.Button buttonClearOptions;
        private System.Windows.Forms.ListBox listOptions;
        private System.Windows.Forms.Button buttonGetAppVersion;
        private System.Windows.Forms.Button buttonGetOsVersion;
        private System.Windows.Forms.Button buttonPCToTerminal;
        private System.Windows.Forms.Button buttonTerminalToPC;
        private System.Windows.Forms.Button buttonDeleteFiles;
        private System.Windows.Forms.Button buttonListFiles;
        private System.Windows.Forms.ProgressBar progressFileTransfer;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Button buttonClearLog;
        private System.Windows.Forms.ListBox listStatus;

    }
}
