/*
 * Windows Forms front end for the OseComm component. On load, the form fills the port list and
 * sets default choices. Starting the protocol reads the port, baud rate, IrDA adapter and
 * communication type into oseComm1 and locks those controls, and stopping unlocks them again. The
 * option buttons queue tasks on oseComm1 and list each one in listOptions. Events raised by
 * oseComm1 write to the status log and drive the progress bar, and status 240 runs the same path
 * as the Stop button.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.IO.Ports;
using Opticon;

namespace OseCommApp.CSharp
{
    public partial class MainForm : Form
    {
        public MainForm()
        {
            InitializeComponent();
        }

        private void MainForm_Load(object sender, EventArgs e)
        {
            // Each port name is later turned into a number by dropping its first three characters,
            // so a name like COM3 becomes port 3.
            comboPort.Items.AddRange(SerialPort.GetPortNames());

            // If no ports exist, nothing is selected and the Start button returns early.
            if (comboPort.Items.Count > 0)
                comboPort.SelectedIndex = 0;
            // Index 0 selects 115200, index 1 selects Litelink and comm type index 0 selects
            // Continuous, all in the designer's item order.
            comboBaudrate.SelectedIndex = 0;
            comboIrda.SelectedIndex = 1;
            comboComType.SelectedIndex = 0;
            // The count box starts disabled because Continuous, the default type, does not enable
            // it.
            numericSuccessNoAnswer.Enabled = false;
            buttonStopProtocol.Enabled = false;
        }

        private void comboComType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Index 0 is Continuous, while Success and No answer both enable the count box.
            if (comboComType.SelectedIndex == 0)
                numericSuccessNoAnswer.Enabled = false;
            else
                numericSuccessNoAnswer.Enabled = true;
        }

        private void buttonStartProtocol_Click(object sender, EventArgs e)
        {
            string sPort;

            // A click while the protocol runs is ignored, so the settings cannot change mid-run.
            if (oseComm1.IsProtocolRunning == true) return;
            if (comboPort.SelectedItem == null) return;
            sPort = comboPort.SelectedItem.ToString();
            // For "COM12", Substring(3) gives "12", which becomes 12. A name whose remainder is
            // not a number makes Convert throw FormatException.
            oseComm1.COMport = Convert.ToInt16(sPort.Substring(3));
            // The selected text is parsed and cast straight to OseComm.Baud, so "57600" gives the
            // enum value 57600.
            oseComm1.Baudrate = (OseComm.Baud)Convert.ToInt32(comboBaudrate.SelectedItem.ToString());

            // The combo index is cast to the enum, so the order of the IrDA items must match
            // OseComm.IrdaDevice.
            oseComm1.IrdaAdapter = (OseComm.IrdaDevice)comboIrda.SelectedIndex;

            // The count box has a minimum of 1. The controls are locked only when StartProtocol
            // returns true, and otherwise the form stays editable.
            if (oseComm1.StartProtocol((OseComm.CommType)comboComType.SelectedIndex, (int)numericSuccessNoAnswer.Value) == true)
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
            // Stop undoes every lock set by a successful start and resets the progress bar.
            oseComm1.StopProtocol();
            progressFileTransfer.Value = 0;
            buttonStopProtocol.Enabled = false;
            buttonStartProtocol.Enabled = true;
            comboPort.Enabled = true;
            comboBaudrate.Enabled = true;
            comboIrda.Enabled = true;
            comboComType.Enabled = true;
            // The count box is re-enabled under the same rule as
            // comboComType_SelectedIndexChanged.
            if (comboComType.SelectedIndex != 0)
                numericSuccessNoAnswer.Enabled = true;
        }

        private void buttonGetTimeDate_Click(object sender, EventArgs e)
        {
            // The text entry is added only when the component accepts the task.
            if(oseComm1.AddGetTerminalTimeDate(OseComm.TimeDateFmt.TimeDateFmtDefault) == true)
                listOptions.Items.Add("Get Time Date");
        }

        private void buttonSetTimeDate_Click(object sender, EventArgs e)
        {
            oseComm1.AddSetLocalTimeDate();
            listOptions.Items.Add("Set Time Date");
        }

        private void buttonClearOptions_Click(object sender, EventArgs e)
        {
            // The component's task list and its display list are cleared together to keep them in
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
            using FileForm dlg = new FileForm();

            dlg.FormText = "Send File From Terminal to PC";
            // Only the Terminal->PC dialog sets UseDownType, and only its result passes
            // DownloadType on, cast to OseComm.DownType.
            dlg.UseDownType = true;
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                if (oseComm1.AddReceiveFileFromTerminal(dlg.PcFilename, (OseComm.DownType)dlg.DownloadType, dlg.TerminalFilename, (Int16)dlg.TerminalDrive, dlg.ContinueWhenNotAvailable) == true)
                {
                    listOptions.Items.Add("Send file from Terminal To PC");
                }
                else
                {
                    MessageBox.Show("Error in settings to receive file from Terminal", "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        private void buttonPCToTerminal_Click(object sender, EventArgs e)
        {
            using FileForm dlg = new FileForm();

            dlg.FormText = "Send File From PC to Terminal";
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                if (oseComm1.AddTransmitFileToTerminal(dlg.PcFilename, dlg.TerminalFilename, (Int16)dlg.TerminalDrive, dlg.ContinueWhenNotAvailable) == true)
                {
                    listOptions.Items.Add("Send file from PC to Terminal");
                }
                else
                {
                    MessageBox.Show("Error in settings to send file to Terminal", "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        private void buttonListFiles_Click(object sender, EventArgs e)
        {
            using QueryForm dlg = new QueryForm();

            dlg.FormText = "List Files";
            // The filename field is prefilled with the pattern "*.*", which the user can edit.
            dlg.TerminalFilename = "*.*";
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                if (oseComm1.AddGetTerminalFileList(dlg.TerminalFilename, (short)dlg.TerminalDrive) == true)
                {
                    listOptions.Items.Add("List files");
                }
                else
                {
                    MessageBox.Show("Error in settings for List Files", "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        private void buttonDeleteFiles_Click(object sender, EventArgs e)
        {
            using QueryForm dlg = new QueryForm();

            dlg.FormText = "Delete Files";
            dlg.TerminalFilename = "*.*";
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                if (oseComm1.AddDeleteTerminalFiles(dlg.TerminalFilename, (short)dlg.TerminalDrive) == true)
                {
                    listOptions.Items.Add("Delete files");
                }
                else
                {
                    MessageBox.Show("Error in settings for Delete Files", "Error",
                        MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
        }

        private void buttonClearLog_Click(object sender, EventArgs e)
        {
            listStatus.Items.Clear();
        }

        private void oseComm1_Connected(object sender, Opticon.ConnectedEventArgs e)
        {
            // Inserting at index 0 keeps the newest entry at the top of the log.
            listStatus.Items.Insert(0, string.Format("Connected to ID: {0}", e.TerminalID));
        }

        private void oseComm1_Progress(object sender, Opticon.ProgressEventArgs e)
        {
            // The designer sets no Maximum on the progress bar, so the range is the default 0 to
            // 100, and e.Progress is truncated to int.
            progressFileTransfer.Value = (int)e.Progress;
        }

        private void oseComm1_StatusInformation(object sender, Opticon.StatusInformationEventArgs e)
        {
            listStatus.Items.Insert(0, e.Information);

            // After logging the information, status 240 also stops the protocol and reports that
            // the port is unavailable.
            if (e.Status == 240)
            {
                // The stop handler ignores its arguments, so passing a null sender is enough to
                // reuse it here.
                buttonStopProtocol_Click(null, new EventArgs());
                MessageBox.Show("COM port could not be opened or is no longer available", "Error",
                    MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

    }
}
