// Drives the C# MainForm as a user would, against a terminal folder under OSECOMM_TERMINALS.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using NUnit.Framework;
using OseCommApp.CSharp;

/// <summary>
/// Apartment(STA) runs each test on a single-threaded apartment thread, which Windows Forms needs
/// for the form, its modal dialogs and the timer that answers them.
/// </summary>
[TestFixture, Apartment(ApartmentState.STA)]
public class MainFormTests
{
    /// <summary>
    /// root is this test's temporary folder and the value of OSECOMM_TERMINALS; terminal is its
    /// COM7 subfolder, and pc is a sibling folder for PC-side files.
    /// </summary>
    private string root, terminal, pc;
    private Form form;
    /// <summary>
    /// A Windows Forms timer ticks on the UI thread even while a modal dialog runs its own message
    /// loop, so it can fill and close dialogs that block the Click call that opened them.
    /// </summary>
    private System.Windows.Forms.Timer answerer;
    /// <summary>
    /// Holds one fill action per expected non-message-box dialog, in the order the dialogs open; a
    /// dialog that opens with nothing queued makes Dequeue throw InvalidOperationException.
    /// </summary>
    private readonly Queue<Action<Form>> answers = new Queue<Action<Form>>();
    /// <summary>
    /// Texts of the message boxes seen so far, in the order they appeared.
    /// </summary>
    private readonly List<string> boxes = new List<string>();

    [SetUp]
    public void Open()
    {
        // A fresh Guid gives every test its own folder, so files left by another test never show
        // up as terminal or PC files.
        root = Path.Combine(Path.GetTempPath(), "osecomm-" + Guid.NewGuid());
        terminal = Path.Combine(root, "COM7");
        pc = Path.Combine(root, "pc");
        Directory.CreateDirectory(Path.Combine(terminal, "0"));
        Directory.CreateDirectory(pc);
        // The three lines are the terminal id, OS version and application version, which the tests
        // expect back in status lines as T42, OS 1.5 and App 3.2.
        File.WriteAllLines(Path.Combine(terminal, "terminal.txt"), new[] { "T42", "OS 1.5", "App 3.2" });
        // The variable is process-wide, so each SetUp replaces the previous test's root before the
        // form is created.
        Environment.SetEnvironmentVariable("OSECOMM_TERMINALS", root);
        form = new MainForm();
        // Showing the form matters because Button.PerformClick only clicks a button that can be
        // selected, which requires it to be visible as well as enabled.
        form.Show();
        // Mono lists /dev/tty… ports; Windows would list COM7.
        Combo("comboPort").Items.Add("COM7");
        // Selects the port whose folder was created above.
        Combo("comboPort").SelectedItem = "COM7";
        answerer = new System.Windows.Forms.Timer { Interval = 20 };
        answerer.Tick += AnswerDialog;
        answerer.Start();
        // NUnit reuses one fixture instance for all its tests, so these readonly collections would
        // otherwise carry boxes and answers over from the previous test.
        boxes.Clear();
        answers.Clear();
    }

    [TearDown]
    public void Close()
    {
        // The timer is disposed first so no tick runs against a disposed form.
        answerer.Dispose();
        form.Dispose();
        // Deleting recursively removes both the terminal's drives and the PC-side files.
        Directory.Delete(root, true);
    }

    // Fills an open dialog with the next queued answer, or records and closes a message box.
    private void AnswerDialog(object sender, EventArgs e)
    {
        // The DialogResult check skips a dialog that was already answered on an earlier tick but
        // has not yet closed, so it is not answered twice.
        Form dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f != form && f.Visible && f.DialogResult == DialogResult.None);
        if (dialog == null) return;
        // Message boxes are recognized by the internal type name MessageBoxForm, and their text is
        // read from the private field msgbox_text, so both names must match the Windows Forms
        // implementation in use.
        if (dialog.GetType().Name == "MessageBoxForm")
        {
            boxes.Add(dialog.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).GetValue(dialog).ToString());
            // Setting DialogResult ends the modal box as if OK had been pressed.
            dialog.DialogResult = DialogResult.OK;
        }
        else
        {
            answers.Dequeue()(dialog);
            ((Button) (Find(dialog, "buttonOK") ?? Find(dialog, "ButtonOK"))).PerformClick();
        }
    }

    private static Control Find(Control parent, string name)
    {
        // Searches all nested controls, not only direct children, and gives null when no control
        // has that name.
        return parent.Controls.Find(name, true).FirstOrDefault();
    }

    private ComboBox Combo(string name) => (ComboBox) Find(form, name);
    private ListBox List(string name) => (ListBox) Find(form, name);
    /// <summary>
    /// listStatus shows the newest entry first, which the asserts rely on: Last() is the first line
    /// written, and FirstOrDefault() is the latest.
    /// </summary>
    private string[] Status => List("listStatus").Items.Cast<string>().ToArray();
    /// <summary>
    /// listOptions shows the queued tasks in the order their buttons were clicked.
    /// </summary>
    private string[] Options => List("listOptions").Items.Cast<string>().ToArray();
    private bool Enabled(string name) => Find(form, name).Enabled;
    private void Click(string name) => ((Button) Find(form, name)).PerformClick();

    /// <summary>
    /// The answer must be queued before the click, because the dialog opens modally inside Click
    /// and the timer dequeues the answer while Click is still running.
    /// </summary>
    private void Click(string name, Action<Form> fill)
    {
        answers.Enqueue(fill);
        Click(name);
    }

    /// <summary>
    /// The value's type must suit the control: an int index for a ComboBox, a bool for a CheckBox
    /// and a string otherwise; any other pairing throws InvalidCastException.
    /// </summary>
    private static void Set(Form dialog, string name, object value)
    {
        Control control = Find(dialog, name);
        if (control is ComboBox combo) combo.SelectedIndex = (int) value;
        else if (control is CheckBox check) check.Checked = (bool) value;
        else control.Text = (string) value;
    }

    private void WaitFor(Func<bool> condition)
    {
        // DoEvents lets messages queued for the UI thread run while the test waits; without it,
        // the status list would never change here. The wait gives up after 10 seconds.
        for (DateTime end = DateTime.Now.AddSeconds(10); !condition() && DateTime.Now < end;)
        {
            Application.DoEvents();
            Thread.Sleep(10);
        }
        // The condition is checked once more after the loop, and the failure message includes the
        // whole status log for diagnosis.
        Assert.That(condition(), "Status log: " + string.Join(" | ", Status));
    }

    private void RunSession()
    {
        // The terminal folder holds terminal.txt from SetUp, so a session with T42 starts once the
        // protocol runs.
        Click("buttonStartProtocol");
        WaitFor(() => Status.Any(s => s.StartsWith("Session with ID T42 ended")));
    }

    /// <summary>
    /// Creates the drive folder if it is missing and writes the file only when text is given; the
    /// path is returned either way, so it can also name a file the test expects to appear.
    /// </summary>
    private string OnTerminal(string drive, string name, string text = null)
    {
        string path = Path.Combine(terminal, drive, name);
        Directory.CreateDirectory(Path.GetDirectoryName(path));
        if (text != null) File.WriteAllText(path, text);
        return path;
    }

    /// <summary>
    /// Unlike OnTerminal, it creates no folder, because SetUp already made pc.
    /// </summary>
    private string OnPc(string name, string text = null)
    {
        string path = Path.Combine(pc, name);
        if (text != null) File.WriteAllText(path, text);
        return path;
    }

    /// <summary>
    /// drive and downType are combo indexes, and goOn ticks checkContinueWhenNotAvailable.
    /// </summary>
    private Action<Form> FileDialog(string pcFile, string terminalFile, int drive, int downType = 0, bool goOn = false)
    {
        return d =>
        {
            Set(d, "textPCFile", pcFile);
            Set(d, "textTerminalFile", terminalFile);
            Set(d, "comboDrive", drive);
            Set(d, "comboDownType", downType);
            Set(d, "checkContinueWhenNotAvailable", goOn);
        };
    }

    private static Action<Form> QueryDialog(string pattern, int drive)
    {
        return d =>
        {
            Set(d, "textTerminalFile", pattern);
            Set(d, "comboDrive", drive);
        };
    }

    [Test]
    public void StartLoadsTheDefaults()
    {
        Assert.That(Combo("comboBaudrate").Text, Is.EqualTo("115200"));
        Assert.That(Combo("comboIrda").Text, Is.EqualTo("Litelink"));
        Assert.That(Combo("comboComType").Text, Is.EqualTo("Continuous"));
        // Combining the two with || checks in one assert that both start disabled.
        Assert.That(Enabled("numericSuccessNoAnswer") || Enabled("buttonStopProtocol"), Is.False);
    }

    [Test]
    public void CommTypeEnablesTheCountForSuccessAndNoAnswerOnly()
    {
        var enabled = new List<bool>();
        // Index 0 is Continuous, the default checked above; visiting 1 and 2 first shows that
        // going back to 0 disables the count again.
        foreach (int type in new[] { 1, 2, 0 })
        {
            Combo("comboComType").SelectedIndex = type;
            enabled.Add(Enabled("numericSuccessNoAnswer"));
        }
        Assert.That(enabled, Is.EqualTo(new[] { true, true, false }));
    }

    [Test]
    public void StartLocksTheSettingsAndTheTerminalConnects()
    {
        Click("buttonStartProtocol");
        WaitFor(() => Status.Contains("Connected to ID: T42"));
        // Because the newest line comes first, Last() is the oldest line, so the port-opened line
        // must come before any connection line.
        Assert.That(Status.Last(), Is.EqualTo("COM7 opened at 115200 baud, IrDA adapter Litelink"));
        Assert.That(new[] { "buttonStartProtocol", "comboPort", "comboBaudrate", "comboIrda", "comboComType", "numericSuccessNoAnswer" }.Any(Enabled), Is.False);
        Assert.That(Enabled("buttonStopProtocol"));
    }

    [Test]
    public void StopUnlocksTheSettingsAndResetsTheProgressBar()
    {
        Combo("comboComType").SelectedIndex = 1;
        Click("buttonPCToTerminal", FileDialog(OnPc("up.txt", "data"), "UP.TXT", 0));
        RunSession();
        // A completed transfer leaves the bar at 100, so the reset to 0 on Stop is observable.
        Assert.That(((ProgressBar) Find(form, "progressFileTransfer")).Value, Is.EqualTo(100));
        Click("buttonStopProtocol");
        Assert.That(((ProgressBar) Find(form, "progressFileTransfer")).Value, Is.EqualTo(0));
        Assert.That(new[] { "buttonStartProtocol", "comboPort", "comboBaudrate", "comboIrda", "comboComType", "numericSuccessNoAnswer" }.All(Enabled));
        Assert.That(Enabled("buttonStopProtocol"), Is.False);
    }

    [Test]
    public void GetAndSetTimeDate()
    {
        // The clock offset is 7200 seconds, so the terminal starts two hours ahead.
        File.WriteAllText(Path.Combine(terminal, "clock.txt"), "7200");
        Click("buttonGetTimeDate");
        Click("buttonSetTimeDate");
        Click("buttonGetTimeDate");
        Assert.That(Options, Is.EqualTo(new[] { "Get Time Date", "Set Time Date", "Get Time Date" }));
        RunSession();
        // Substring(20) skips the 20 characters of "Terminal time date: ". Reverse puts the
        // readings in execution order: the first Get shows +2 h, Set resets the clock, and the
        // second Get shows 0 h.
        double[] hoursAhead = Status.Where(s => s.StartsWith("Terminal time date: "))
            .Select(s => (DateTime.Parse(s.Substring(20)) - DateTime.Now).TotalHours).Reverse().ToArray();
        // A tolerance of 0.01 hours (36 seconds) allows for the time the session takes.
        Assert.That(hoursAhead, Is.EqualTo(new[] { 2.0, 0.0 }).Within(0.01));
        Assert.That(File.ReadAllText(Path.Combine(terminal, "clock.txt")), Is.EqualTo("0"));
    }

    [Test]
    public void GetOsAndApplicationVersion()
    {
        Click("buttonGetOsVersion");
        Click("buttonGetAppVersion");
        Assert.That(Options, Is.EqualTo(new[] { "Get OS Version", "Get Application version" }));
        RunSession();
        // Newest first: the session-end line, then the answer of the last queued task, then the
        // answer of the first.
        Assert.That(Status.Take(3), Is.EqualTo(new[] { "Session with ID T42 ended", "Application version: App 3.2", "OS version: OS 1.5" }));
    }

    [Test]
    public void FileTerminalToPc()
    {
        OnTerminal("1", "DATA.TXT", "scan");
        // Reads from drive 1 with download-type index 1, which overwrites the PC file (see the
        // DownloadTypes test).
        Click("buttonTerminalToPC", FileDialog(OnPc("data.txt"), "DATA.TXT", 1, 1));
        Assert.That(Options, Is.EqualTo(new[] { "Send file from Terminal To PC" }));
        RunSession();
        Assert.That(File.ReadAllText(OnPc("data.txt")), Is.EqualTo("scan"));
        // 4 bytes is the length of "scan".
        Assert.That(Status, Has.Member("DATA.TXT to " + OnPc("data.txt") + ", 4 bytes"));
        Assert.That(((ProgressBar) Find(form, "progressFileTransfer")).Value, Is.EqualTo(100));
    }

    [Test]
    public void FilePcToTerminal()
    {
        Click("buttonPCToTerminal", FileDialog(OnPc("up.txt", "items"), "UP.TXT", 2));
        Assert.That(Options, Is.EqualTo(new[] { "Send file from PC to Terminal" }));
        RunSession();
        // Drive 2 had no folder before the session; OnTerminal here only builds the path of the
        // file the upload should have created.
        Assert.That(File.ReadAllText(OnTerminal("2", "UP.TXT")), Is.EqualTo("items"));
    }

    [Test]
    public void ListFiles()
    {
        OnTerminal("0", "A.TXT", "a");
        OnTerminal("0", "B.DAT", "b");
        Click("buttonListFiles", QueryDialog("*.*", 0));
        Assert.That(Options, Is.EqualTo(new[] { "List files" }));
        RunSession();
        // Names come back sorted, and *.* matches every file.
        Assert.That(Status, Has.Member("Files *.* on drive 0: A.TXT, B.DAT"));
    }

    [Test]
    public void DeleteFiles()
    {
        OnTerminal("0", "A.TXT", "a");
        OnTerminal("0", "B.DAT", "b");
        Click("buttonDeleteFiles", QueryDialog("*.txt", 0));
        Assert.That(Options, Is.EqualTo(new[] { "Delete files" }));
        RunSession();
        // The lower-case *.txt matched A.TXT, so the pattern ignores case, and B.DAT was left
        // alone.
        Assert.That(Status, Has.Member("Deleted *.txt on drive 0: A.TXT"));
        Assert.That(Directory.GetFiles(Path.Combine(terminal, "0")).Select(Path.GetFileName), Is.EqualTo(new[] { "B.DAT" }));
    }

    [Test]
    public void ClearOptionsAndClearStatusLog()
    {
        Click("buttonGetOsVersion");
        Click("buttonClearOptions");
        Assert.That(Options, Is.Empty);
        RunSession();
        // Clearing the options before the session drops the queued OS-version request, so no such
        // line appears.
        Assert.That(Status.Any(s => s.StartsWith("OS version")), Is.False);
        Click("buttonClearLog");
        Assert.That(Status, Is.Empty);
    }

    [Test]
    public void SetVariableThenGetVariablesInTheChosenFormat()
    {
        Click("buttonSetVariable", d =>
        {
            Set(d, "TextBoxVarKey", "SHIFT");
            Set(d, "TextBoxVarValue", "Ab");
        });
        Click("buttonGetVariables", d =>
        {
            Set(d, "TextBoxVarKey", "SH*");
            Set(d, "CheckBoxTerminalID", true);
            // Index 2 selects hex output: "Ab" is the bytes 0x41 0x62, which gives 4162. SH*
            // matches SHIFT, and the ticked terminal-id box adds the T42: prefix.
            Set(d, "ComboBoxDataFormat", 2);
        });
        Assert.That(Options, Is.EqualTo(new[] { "Set variable", "Get variable(s)" }));
        RunSession();
        Assert.That(Status, Has.Member("T42:SHIFT=4162"));
        // The terminal stores the value as plain key=value, whatever format was used to read it
        // back.
        Assert.That(File.ReadAllLines(Path.Combine(terminal, "variables.txt")), Is.EqualTo(new[] { "SHIFT=Ab" }));
    }

    [Test]
    public void RefusedSettingsShowTheirErrorBoxAndListNothing()
    {
        // Each setting is refused: an empty PC file name, a PC file that does not exist, empty
        // patterns and empty keys. Every refusal raises one error box after its dialog closes.
        Click("buttonTerminalToPC", FileDialog("", "DATA.TXT", 0));
        Click("buttonPCToTerminal", FileDialog(OnPc("absent.txt"), "UP.TXT", 0));
        Click("buttonListFiles", QueryDialog("", 0));
        Click("buttonDeleteFiles", QueryDialog("", 0));
        Click("buttonSetVariable", d => Set(d, "TextBoxVarKey", ""));
        Click("buttonGetVariables", d => Set(d, "TextBoxVarKey", ""));
        // The boxes come from the timer after each dialog is answered, so the test waits for all
        // six.
        WaitFor(() => boxes.Count == 6);
        Assert.That(boxes, Is.EqualTo(new[]
        {
            "Error in settings to receive file from Terminal", "Error in settings to send file to Terminal",
            "Error in settings for List Files", "Error in settings for Delete Files",
            "Error in settings for Set Variable", "Error in settings for Get Variable(s)"
        }));
        // No refused request was added to the options.
        Assert.That(Options, Is.Empty);
    }

    [Test]
    public void MissingPortGivesStatus240StopsAndUnlocks()
    {
        // COM9 has no folder under root, so its port cannot be opened.
        Combo("comboPort").Items.Add("COM9");
        Combo("comboPort").SelectedItem = "COM9";
        Click("buttonStartProtocol");
        WaitFor(() => boxes.Count == 1);
        Assert.That(boxes[0], Is.EqualTo("COM port could not be opened or is no longer available"));
        Assert.That(Status, Is.EqualTo(new[] { "COM9 could not be opened" }));
        // After the failure, the settings are unlocked again and Stop is disabled.
        Assert.That(Enabled("buttonStartProtocol") && Enabled("comboPort") && !Enabled("buttonStopProtocol"));
    }

    [Test]
    public void StartWithNoPortOrWhileRunningDoesNothing()
    {
        // With no port selected, Start does nothing, so Stop stays disabled.
        Combo("comboPort").SelectedIndex = -1;
        Click("buttonStartProtocol");
        Assert.That(Enabled("buttonStopProtocol"), Is.False);
        Combo("comboPort").SelectedItem = "COM7";
        Click("buttonStartProtocol");
        // Start disables itself while running; re-enabling it by hand lets PerformClick fire
        // again. The asserts below show that this second start, on COM9, neither opens a port nor
        // shows an error box.
        Find(form, "buttonStartProtocol").Enabled = true;
        Combo("comboPort").Items.Add("COM9");
        Combo("comboPort").SelectedItem = "COM9";
        Click("buttonStartProtocol");
        WaitFor(() => Status.Contains("Connected to ID: T42"));
        Assert.That(Status.Count(s => s.Contains("opened")), Is.EqualTo(1));
        Assert.That(boxes, Is.Empty);
    }

    [Test]
    public void DownloadTypesAppendOverwriteOrWriteBeside()
    {
        // Each PC file is pre-filled with "old", and DATA.TXT holds "new".
        OnTerminal("0", "DATA.TXT", "new");
        string[] names = { "a.txt", "b.txt", "c.txt", "d.txt" };
        // Type indexes 0 to 3 queue four downloads in one session. The expected result shows index
        // 0 appends (oldnew), 1 overwrites, 2 writes c.001 beside c.txt, and 3 writes d1.txt
        // beside d.txt.
        for (int type = 0; type < 4; type++)
            Click("buttonTerminalToPC", FileDialog(OnPc(names[type], "old"), "DATA.TXT", 0, type));
        RunSession();
        Assert.That(Directory.GetFiles(pc).OrderBy(f => f).Select(f => Path.GetFileName(f) + ":" + File.ReadAllText(f)),
            Is.EqualTo(new[] { "a.txt:oldnew", "b.txt:new", "c.001:new", "c.txt:old", "d.txt:old", "d1.txt:new" }));
    }

    [Test]
    public void MissingTerminalFileEndsTheSessionUnlessContinued()
    {
        // Index 1 is the Success count mode, and Stop at the end of each round frees the protocol
        // for the next round.
        Combo("comboComType").SelectedIndex = 1;
        foreach (bool goOn in new[] { false, true })
        {
            // Clearing the options and the log each round means only this round's tasks run, and
            // only their lines are checked.
            Click("buttonClearOptions");
            Click("buttonTerminalToPC", FileDialog(OnPc("x.txt"), "NONE.TXT", 0, 0, goOn));
            Click("buttonGetOsVersion");
            Click("buttonClearLog");
            RunSession();
            Assert.That(Status, Has.Member("NONE.TXT not available on drive 0"));
            // The OS-version task queued after the missing file runs only when the download was
            // set to continue.
            Assert.That(Status.Contains("OS version: OS 1.5"), Is.EqualTo(goOn));
            Click("buttonStopProtocol");
        }
    }

    [Test]
    public void SuccessAndNoAnswerEndAfterTheirCount()
    {
        // With a count of 2, a second session needs the terminal to leave and return, which the
        // move of terminal.txt away and back simulates.
        Combo("comboComType").SelectedIndex = 1;
        ((NumericUpDown) Find(form, "numericSuccessNoAnswer")).Value = 2;
        RunSession();
        File.Move(Path.Combine(terminal, "terminal.txt"), Path.Combine(terminal, "away.txt"));
        // The pause keeps terminal.txt absent long enough for the polling to see the terminal as
        // gone.
        Thread.Sleep(300);
        File.Move(Path.Combine(terminal, "away.txt"), Path.Combine(terminal, "terminal.txt"));
        WaitFor(() => Status.FirstOrDefault() == "Protocol ended");
        Assert.That(Status.Count(s => s.StartsWith("Connected")), Is.EqualTo(2));

        Click("buttonStopProtocol");
        Click("buttonClearLog");
        // Without terminal.txt the terminal never answers, so the NoAnswer mode (index 2) with
        // count 3 can only end by counting missed polls.
        File.Delete(Path.Combine(terminal, "terminal.txt"));
        Combo("comboComType").SelectedIndex = 2;
        ((NumericUpDown) Find(form, "numericSuccessNoAnswer")).Value = 3;
        DateTime started = DateTime.Now;
        Click("buttonStartProtocol");
        WaitFor(() => Status.FirstOrDefault() == "Protocol ended");
        // Counting three unanswered polls takes measurable time, so an immediate end would fail
        // this bound.
        Assert.That((DateTime.Now - started).TotalMilliseconds, Is.GreaterThan(250));
    }
}
