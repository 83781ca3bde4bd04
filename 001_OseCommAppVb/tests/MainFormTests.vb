' Drives the VB MainForm as a user would, against a terminal folder under OSECOMM_TERMINALS.
<TestFixture, Apartment(ApartmentState.STA)>
Public Class MainFormTests
    Private root, terminal, pc As String
    Private form As Form
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, so it also fires inside the message loop of a modal
    ''' dialog the form opens. That is how dialogs get answered while PerformClick is still running.
    ''' </summary>
    Private answerer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Answers are used in queue order, one per dialog that is not a message box; a dialog that
    ''' appears while the queue is empty makes Dequeue throw inside the tick.
    ''' </summary>
    Private ReadOnly answers As New Queue(Of Action(Of Form))
    Private ReadOnly boxes As New List(Of String)
    ''' <summary>
    ''' Controls that StartLocksTheSettingsAndTheTerminalConnects expects all disabled while a
    ''' protocol runs, and StopUnlocksTheSettingsAndResetsTheProgressBar expects all enabled again.
    ''' </summary>
    Private ReadOnly settings As String() = {"buttonStartProtocol", "comboPort", "comboBaudrate", "comboIrda", "comboComType", "numericSuccessNoAnswer"}

    <SetUp>
    Public Sub Open()
        ' Each test gets its own temp tree: the terminal lives in a folder named after the port
        ' COM7, and pc stands for the PC side.
        root = Path.Combine(Path.GetTempPath(), "osecomm-" & Guid.NewGuid().ToString())
        terminal = Path.Combine(root, "COM7")
        pc = Path.Combine(root, "pc")
        Directory.CreateDirectory(Path.Combine(terminal, "0"))
        ' OnPc creates no folder, so it relies on pc existing from here on.
        Directory.CreateDirectory(pc)
        ' The three lines are the ID, OS version and application version that later appear in the
        ' status log as T42, OS 1.5 and App 3.2; SuccessAndNoAnswerEndAfterTheirCount moves or
        ' deletes this file so the terminal stops answering.
        File.WriteAllLines(Path.Combine(terminal, "terminal.txt"), {"T42", "OS 1.5", "App 3.2"})
        Environment.SetEnvironmentVariable("OSECOMM_TERMINALS", root)
        form = New MainForm()
        form.Show()
        ' Mono lists /dev/tty… ports; Windows would list COM7.
        Combo("comboPort").Items.Add("COM7")
        Combo("comboPort").SelectedItem = "COM7"
        answerer = New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler answerer.Tick, AddressOf AnswerDialog
        answerer.Start()
        ' Both collections are fields kept across tests, so each test starts with no recorded
        ' boxes and no pending answers.
        boxes.Clear()
        answers.Clear()
    End Sub

    <TearDown>
    Public Sub Close()
        ' The timer is disposed before the form so no later tick searches for dialogs around a
        ' disposed form; the recursive delete then removes everything a session wrote.
        answerer.Dispose()
        form.Dispose()
        Directory.Delete(root, True)
    End Sub

    ' Fills an open dialog with the next queued answer, or records and closes a message box.
    Private Sub AnswerDialog(sender As Object, e As EventArgs)
        ' The filter skips the main form, hidden forms and any dialog that already has a result,
        ' so a box closed on an earlier tick but not yet gone is not recorded twice.
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None)
        If dialog Is Nothing Then Return
        If dialog.GetType().Name = "MessageBoxForm" Then
            ' The text is read by reflection from a non-public instance field named msgbox_text,
            ' which only works when the message box class has that field.
            boxes.Add(dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog).ToString())
            ' Setting DialogResult on a modal form closes it and returns control to the code that
            ' showed the box.
            dialog.DialogResult = DialogResult.OK
        Else
            ' The queued action fills the dialog's controls, then OK is clicked as a user would.
            answers.Dequeue()(dialog)
            CType(Find(dialog, "buttonOK"), Button).PerformClick()
        End If
    End Sub

    Private Shared Function Find(parent As Control, name As String) As Control
        ' The search covers nested controls and returns Nothing when no control has the name, so
        ' the casting helpers then throw at the first member access.
        Return parent.Controls.Find(name, True).FirstOrDefault()
    End Function

    Private Function Combo(name As String) As ComboBox
        Return CType(Find(form, name), ComboBox)
    End Function

    Private Function Lines(name As String) As String()
        Return CType(Find(form, name), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    Private ReadOnly Property Status As String()
        Get
            Return Lines("listStatus")
        End Get
    End Property

    Private ReadOnly Property Options As String()
        Get
            Return Lines("listOptions")
        End Get
    End Property

    Private ReadOnly Property Progress As Integer
        Get
            Return CType(Find(form, "progressFileTransfer"), ProgressBar).Value
        End Get
    End Property

    Private Function Enabled(name As String) As Boolean
        Return Find(form, name).Enabled
    End Function

    ''' <summary>
    ''' The answer is queued before the click because the dialog opens during PerformClick and the
    ''' timer answers it from inside that call.
    ''' </summary>
    Private Sub Click(name As String, Optional fill As Action(Of Form) = Nothing)
        If fill IsNot Nothing Then answers.Enqueue(fill)
        CType(Find(form, name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' ComboBox values are indices, so drive and download type are passed as integers; a CheckBox
    ''' takes a Boolean, and any other control gets the value as text.
    ''' </summary>
    Private Shared Sub Fill(dialog As Form, name As String, value As Object)
        Dim control As Control = Find(dialog, name)
        If TypeOf control Is ComboBox Then
            CType(control, ComboBox).SelectedIndex = CInt(value)
        ElseIf TypeOf control Is CheckBox Then
            CType(control, CheckBox).Checked = CBool(value)
        Else
            control.Text = CStr(value)
        End If
    End Sub

    ''' <summary>
    ''' Polls for up to 10 seconds, pumping messages with DoEvents so the form's events and the
    ''' answer timer run on this STA thread. The final assertion re-checks the condition and puts
    ''' the status log in the failure message.
    ''' </summary>
    Private Sub WaitFor(condition As Func(Of Boolean))
        Dim ending As DateTime = DateTime.Now.AddSeconds(10)
        While Not condition() AndAlso DateTime.Now < ending
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Assert.That(condition(), "Status log: " & String.Join(" | ", Status))
    End Sub

    Private Sub RunSession()
        Click("buttonStartProtocol")
        ' The end line is searched for anywhere in the log, because the log lists its newest
        ' entries first.
        WaitFor(Function() Status.Any(Function(s) s.StartsWith("Session with ID T42 ended")))
    End Sub

    ''' <summary>
    ''' When text is Nothing, nothing is written and only the path is returned, with its drive
    ''' folder created; tests use this to read a transferred file back.
    ''' </summary>
    Private Function OnTerminal(drive As String, name As String, Optional text As String = Nothing) As String
        Dim filePath As String = Path.Combine(terminal, drive, name)
        Directory.CreateDirectory(Path.GetDirectoryName(filePath))
        If text IsNot Nothing Then File.WriteAllText(filePath, text)
        Return filePath
    End Function

    Private Function OnPc(name As String, Optional text As String = Nothing) As String
        Dim filePath As String = Path.Combine(pc, name)
        If text IsNot Nothing Then File.WriteAllText(filePath, text)
        Return filePath
    End Function

    ''' <summary>
    ''' Builds the answer for the file-transfer dialog; download type and the continue box default
    ''' to index 0 and unchecked.
    ''' </summary>
    Private Shared Function FileDialog(pcFile As String, terminalFile As String, drive As Integer, Optional downType As Integer = 0, Optional goOn As Boolean = False) As Action(Of Form)
        Return Sub(d)
                   Fill(d, "textPCFile", pcFile)
                   Fill(d, "textTerminalFile", terminalFile)
                   Fill(d, "comboDrive", drive)
                   Fill(d, "comboDownType", downType)
                   Fill(d, "checkContinueWhenNotAvailable", goOn)
               End Sub
    End Function

    Private Shared Function QueryDialog(pattern As String, drive As Integer) As Action(Of Form)
        Return Sub(d)
                   Fill(d, "textTerminalFile", pattern)
                   Fill(d, "comboDrive", drive)
               End Sub
    End Function

    <Test>
    Public Sub StartLoadsTheDefaults()
        Assert.That(Combo("comboBaudrate").Text, [Is].EqualTo("115200"))
        Assert.That(Combo("comboIrda").Text, [Is].EqualTo("Litelink"))
        Assert.That(Combo("comboComType").Text, [Is].EqualTo("Continuous"))
        Assert.That(Enabled("numericSuccessNoAnswer") OrElse Enabled("buttonStopProtocol"), [Is].False)
    End Sub

    <Test>
    Public Sub CommTypeEnablesTheCountForSuccessAndNoAnswerOnly()
        Dim enabledFor As New List(Of Boolean)
        ' The order 1, 2, 0 checks that the count is enabled for types 1 and 2 and disabled again
        ' on returning to 0.
        For Each type As Integer In {1, 2, 0}
            Combo("comboComType").SelectedIndex = type
            enabledFor.Add(Enabled("numericSuccessNoAnswer"))
        Next
        Assert.That(enabledFor, [Is].EqualTo({True, True, False}))
    End Sub

    <Test>
    Public Sub StartLocksTheSettingsAndTheTerminalConnects()
        Click("buttonStartProtocol")
        WaitFor(Function() Status.Contains("Connected to ID: T42"))
        Assert.That(Status.Last(), [Is].EqualTo("COM7 opened at 115200 baud, IrDA adapter Litelink"))
        Assert.That(settings.Any(AddressOf Enabled), [Is].False)
        Assert.That(Enabled("buttonStopProtocol"))
    End Sub

    <Test>
    Public Sub StopUnlocksTheSettingsAndResetsTheProgressBar()
        Combo("comboComType").SelectedIndex = 1
        Click("buttonPCToTerminal", FileDialog(OnPc("up.txt", "data"), "UP.TXT", 0))
        RunSession()
        ' After the one transfer the bar is expected at 100, and Stop is expected to put it back
        ' to 0.
        Assert.That(Progress, [Is].EqualTo(100))
        Click("buttonStopProtocol")
        Assert.That(Progress, [Is].EqualTo(0))
        Assert.That(settings.All(AddressOf Enabled))
        Assert.That(Enabled("buttonStopProtocol"), [Is].False)
    End Sub

    <Test>
    Public Sub GetAndSetTimeDate()
        File.WriteAllText(Path.Combine(terminal, "clock.txt"), "7200")
        Click("buttonGetTimeDate")
        Click("buttonSetTimeDate")
        Click("buttonGetTimeDate")
        Assert.That(Options, [Is].EqualTo({"Get Time Date", "Set Time Date", "Get Time Date"}))
        RunSession()
        ' The log is newest first, so Reverse puts the two reads in queued order; Substring(20)
        ' cuts the 20-character prefix "Terminal time date: ". The first read is expected 2 hours
        ' ahead of the PC clock, and the read after Set within 0.01 hours of it.
        Dim hoursAhead As Double() = Status.Where(Function(s) s.StartsWith("Terminal time date: ")) _
            .Select(Function(s) (DateTime.Parse(s.Substring(20)) - DateTime.Now).TotalHours).Reverse().ToArray()
        Assert.That(hoursAhead, [Is].EqualTo({2.0, 0.0}).Within(0.01))
        Assert.That(File.ReadAllText(Path.Combine(terminal, "clock.txt")), [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub GetOsAndApplicationVersion()
        Click("buttonGetOsVersion")
        Click("buttonGetAppVersion")
        Assert.That(Options, [Is].EqualTo({"Get OS Version", "Get Application version"}))
        RunSession()
        ' Take(3) shows the newest-first order: the session end, then the second option's result,
        ' then the first option's result.
        Assert.That(Status.Take(3), [Is].EqualTo({"Session with ID T42 ended", "Application version: App 3.2", "OS version: OS 1.5"}))
    End Sub

    <Test>
    Public Sub FileTerminalToPc()
        OnTerminal("1", "DATA.TXT", "scan")
        Click("buttonTerminalToPC", FileDialog(OnPc("data.txt"), "DATA.TXT", 1, 1))
        Assert.That(Options, [Is].EqualTo({"Send file from Terminal To PC"}))
        RunSession()
        Assert.That(File.ReadAllText(OnPc("data.txt")), [Is].EqualTo("scan"))
        ' "scan" has 4 characters, hence 4 bytes in the status line.
        Assert.That(Status, Has.Member("DATA.TXT to " & OnPc("data.txt") & ", 4 bytes"))
        Assert.That(Progress, [Is].EqualTo(100))
    End Sub

    <Test>
    Public Sub FilePcToTerminal()
        Click("buttonPCToTerminal", FileDialog(OnPc("up.txt", "items"), "UP.TXT", 2))
        Assert.That(Options, [Is].EqualTo({"Send file from PC to Terminal"}))
        RunSession()
        Assert.That(File.ReadAllText(OnTerminal("2", "UP.TXT")), [Is].EqualTo("items"))
    End Sub

    <Test>
    Public Sub ListFiles()
        OnTerminal("0", "A.TXT", "a")
        OnTerminal("0", "B.DAT", "b")
        Click("buttonListFiles", QueryDialog("*.*", 0))
        Assert.That(Options, [Is].EqualTo({"List files"}))
        RunSession()
        Assert.That(Status, Has.Member("Files *.* on drive 0: A.TXT, B.DAT"))
    End Sub

    <Test>
    Public Sub DeleteFiles()
        OnTerminal("0", "A.TXT", "a")
        OnTerminal("0", "B.DAT", "b")
        Click("buttonDeleteFiles", QueryDialog("*.txt", 0))
        Assert.That(Options, [Is].EqualTo({"Delete files"}))
        RunSession()
        Assert.That(Status, Has.Member("Deleted *.txt on drive 0: A.TXT"))
        Assert.That(Directory.GetFiles(Path.Combine(terminal, "0")).Select(AddressOf Path.GetFileName), [Is].EqualTo({"B.DAT"}))
    End Sub

    <Test>
    Public Sub ClearOptionsAndClearStatusLog()
        Click("buttonGetOsVersion")
        Click("buttonClearOptions")
        Assert.That(Options, [Is].Empty)
        RunSession()
        Assert.That(Status.Any(Function(s) s.StartsWith("OS version")), [Is].False)
        Click("buttonClearLog")
        Assert.That(Status, [Is].Empty)
    End Sub

    <Test>
    Public Sub RefusedSettingsShowTheirErrorBoxAndListNothing()
        ' Each setting is refused for its own reason: an empty PC path, a PC file that does not
        ' exist, and empty patterns. Each should give its own box and add no option.
        Click("buttonTerminalToPC", FileDialog("", "DATA.TXT", 0))
        Click("buttonPCToTerminal", FileDialog(OnPc("absent.txt"), "UP.TXT", 0))
        Click("buttonListFiles", QueryDialog("", 0))
        Click("buttonDeleteFiles", QueryDialog("", 0))
        ' The timer closes the boxes as they appear, so waiting for four covers all four clicks.
        WaitFor(Function() boxes.Count = 4)
        Assert.That(boxes, [Is].EqualTo({"Error in settings to receive file from Terminal", "Error in settings to send file to Terminal",
                                         "Error in settings for List Files", "Error in settings for Delete Files"}))
        Assert.That(Options, [Is].Empty)
    End Sub

    <Test>
    Public Sub MissingPortGivesStatus240AndTheErrorBox()
        ' No COM9 folder exists under root, so this port cannot be opened.
        Combo("comboPort").Items.Add("COM9")
        Combo("comboPort").SelectedItem = "COM9"
        Click("buttonStartProtocol")
        WaitFor(Function() boxes.Count = 1 AndAlso Status.Length = 1)
        Assert.That(boxes(0), [Is].EqualTo("COM port could not be opened or is no longer available"))
        Assert.That(Status, [Is].EqualTo({"COM9 could not be opened"}))
    End Sub

    <Test>
    Public Sub StartWithNoPortOrWhileRunningDoesNothing()
        Combo("comboPort").SelectedIndex = -1
        Click("buttonStartProtocol")
        Assert.That(Enabled("buttonStopProtocol"), [Is].False)
        Combo("comboPort").SelectedItem = "COM7"
        Click("buttonStartProtocol")
        ' The second click starts a session on COM7. Start is then re-enabled by hand so a third
        ' click reaches the handler while that session runs. Switching to COM9 first means a box
        ' or a second "opened" line would show if that click did anything.
        Find(form, "buttonStartProtocol").Enabled = True
        Combo("comboPort").Items.Add("COM9")
        Combo("comboPort").SelectedItem = "COM9"
        Click("buttonStartProtocol")
        WaitFor(Function() Status.Contains("Connected to ID: T42"))
        Assert.That(Status.Count(Function(s) s.Contains("opened")), [Is].EqualTo(1))
        Assert.That(boxes, [Is].Empty)
    End Sub

    <Test>
    Public Sub DownloadTypesAppendOverwriteOrWriteBeside()
        OnTerminal("0", "DATA.TXT", "new")
        Dim names As String() = {"a.txt", "b.txt", "c.txt", "d.txt"}
        For type As Integer = 0 To 3
            ' Each type writes into a PC file that already holds "old". Type 0 is expected to
            ' append (a.txt becomes oldnew) and 1 to overwrite. Type 2 is expected to keep c.txt
            ' and write c.001, and 3 to keep d.txt and write d1.txt.
            Click("buttonTerminalToPC", FileDialog(OnPc(names(type), "old"), "DATA.TXT", 0, type))
        Next
        RunSession()
        Assert.That(Directory.GetFiles(pc).OrderBy(Function(f) f).Select(Function(f) Path.GetFileName(f) & ":" & File.ReadAllText(f)),
                    [Is].EqualTo({"a.txt:oldnew", "b.txt:new", "c.001:new", "c.txt:old", "d.txt:old", "d1.txt:new"}))
    End Sub

    <Test>
    Public Sub MissingTerminalFileEndsTheSessionUnlessContinued()
        Combo("comboComType").SelectedIndex = 1
        ' Each pass clears the options and the log so the two runs are judged apart; the OS
        ' version option is expected to run only when goOn lets the session go past the missing
        ' file.
        For Each goOn As Boolean In {False, True}
            Click("buttonClearOptions")
            Click("buttonTerminalToPC", FileDialog(OnPc("x.txt"), "NONE.TXT", 0, 0, goOn))
            Click("buttonGetOsVersion")
            Click("buttonClearLog")
            RunSession()
            Assert.That(Status, Has.Member("NONE.TXT not available on drive 0"))
            Assert.That(Status.Contains("OS version: OS 1.5"), [Is].EqualTo(goOn))
            ' Stop is clicked so the next pass starts a fresh protocol.
            Click("buttonStopProtocol")
        Next
    End Sub

    <Test>
    Public Sub SuccessAndNoAnswerEndAfterTheirCount()
        Combo("comboComType").SelectedIndex = 1
        ' With comm type 1 and a count of 2, the protocol is expected to end after the terminal
        ' has connected twice. Hiding terminal.txt for 300 ms between sessions separates the two
        ' connections.
        CType(Find(form, "numericSuccessNoAnswer"), NumericUpDown).Value = 2
        RunSession()
        File.Move(Path.Combine(terminal, "terminal.txt"), Path.Combine(terminal, "away.txt"))
        Thread.Sleep(300)
        File.Move(Path.Combine(terminal, "away.txt"), Path.Combine(terminal, "terminal.txt"))
        WaitFor(Function() Status.FirstOrDefault() = "Protocol ended")
        Assert.That(Status.Count(Function(s) s.StartsWith("Connected")), [Is].EqualTo(2))

        Click("buttonStopProtocol")
        Click("buttonClearLog")
        ' With terminal.txt gone, no terminal answers. Under comm type 2 with a count of 3, the
        ' protocol is expected to end on its own, and not within the first 250 ms.
        File.Delete(Path.Combine(terminal, "terminal.txt"))
        Combo("comboComType").SelectedIndex = 2
        CType(Find(form, "numericSuccessNoAnswer"), NumericUpDown).Value = 3
        Dim started As DateTime = DateTime.Now
        Click("buttonStartProtocol")
        WaitFor(Function() Status.FirstOrDefault() = "Protocol ended")
        Assert.That((DateTime.Now - started).TotalMilliseconds, [Is].GreaterThan(250))
    End Sub
End Class
