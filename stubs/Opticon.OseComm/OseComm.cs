// Stand-in for the Opticon.OseComm component, which can't be had here, and for the barcode
// terminal it talks to over a serial port. The folder named by OSECOMM_TERMINALS holds one
// subfolder COM<n> for the terminal on port n (see README): terminal.txt (id, OS version,
// application version, one a line) is there while the terminal answers, folders 0, 1 and 2 are its
// drives, variables.txt its key=value variables and clock.txt its clock offset in seconds.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace Opticon
{
    public delegate void ConnectedEventHandler(object sender, ConnectedEventArgs e);

    public delegate void ProgressEventHandler(object sender, ProgressEventArgs e);

    public delegate void StatusInformationEventHandler(object sender, StatusInformationEventArgs e);

    public class ConnectedEventArgs : EventArgs
    {
        public ConnectedEventArgs(string terminalId) { TerminalID = terminalId; }
        public string TerminalID { get; }
    }

    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs(int progress) { Progress = progress; }
        public int Progress { get; }
    }

    public class StatusInformationEventArgs : EventArgs
    {
        public StatusInformationEventArgs(int status, string information)
        {
            Status = status;
            Information = information;
        }

        public int Status { get; }
        public string Information { get; }
    }

    public class OseComm : Component
    {
        public enum Baud
        {
            Baud115200 = 115200, Baud57600 = 57600, Baud38400 = 38400, Baud19200 = 19200,
            Baud9600 = 9600, Baud4800 = 4800, Baud2400 = 2400
        }

        public enum IrdaDevice { None, Litelink, Tekram, ActiSys, IRU1300 }

        public enum CommType { Continuous, Success, NoAnswer }

        public enum TimeDateFmt { LocalTimeDate = 0 }

        public enum DownType { Append, OverWrite, NewExtension, NewFilename }

        /// <summary>Text is key=value, Csv is "key","value", Hex is key=the value's UTF-8 bytes in hex.</summary>
        public enum VariableDataFormat { Text, Csv, Hex }

        private const int StatusOk = 0, StatusNotAvailable = 1, StatusError = 2, StatusPortUnavailable = 240;
        private const int PollMilliseconds = 100, ChunkBytes = 1024;

        private readonly List<Func<Run, bool>> tasks = new List<Func<Run, bool>>();
        private Run run;

        public OseComm(IContainer container)
        {
            container.Add(this);
        }

        public event ConnectedEventHandler Connected;
        public event ProgressEventHandler Progress;
        public event StatusInformationEventHandler StatusInformation;

        public short COMport { get; set; }
        public Baud Baudrate { get; set; } = Baud.Baud115200;
        public IrdaDevice IrdaAdapter { get; set; }

        public bool IsProtocolRunning
        {
            get { lock (tasks) return run != null; }
        }

        /// <summary>
        /// Polls the port in the background. Events are raised through the caller's
        /// SynchronizationContext, so handlers run on the thread that started the protocol.
        /// </summary>
        public bool StartProtocol(CommType type, int count)
        {
            Run started;
            lock (tasks)
            {
                if (run != null) return false;
                started = run = new Run { Context = SynchronizationContext.Current ?? new SynchronizationContext() };
            }
            string port = "COM" + COMport;
            string opened = string.Format("{0} opened at {1} baud, IrDA adapter {2}", port, (int) Baudrate, IrdaAdapter);
            started.Folder = Path.Combine(Environment.GetEnvironmentVariable("OSECOMM_TERMINALS") ?? "", port);
            new Thread(() => Poll(started, type, count, opened)) { IsBackground = true }.Start();
            return true;
        }

        public void StopProtocol()
        {
            lock (tasks)
            {
                if (run != null) run.Stopped = true;
                run = null;
            }
        }

        public void ClearProtocolTaskList()
        {
            lock (tasks) tasks.Clear();
        }

        public bool AddGetTerminalTimeDate(TimeDateFmt format)
        {
            return Add(r => Answer(r, "Terminal time date: " + DateTime.Now.AddSeconds(ClockOffset(r)).ToString("yyyy-MM-dd HH:mm:ss")));
        }

        public bool AddSetLocalTimeDate()
        {
            return Add(r =>
            {
                File.WriteAllText(Path.Combine(r.Folder, "clock.txt"), "0");
                return Answer(r, "Terminal time date set to " + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"));
            });
        }

        public bool AddGetTerminalOSVersion()
        {
            return Add(r => Answer(r, "OS version: " + r.Terminal[1]));
        }

        public bool AddGetTerminalApplicationVersion()
        {
            return Add(r => Answer(r, "Application version: " + r.Terminal[2]));
        }

        public bool AddReceiveFileFromTerminal(string pcFile, DownType type, string terminalFile, short drive, bool continueWhenNotAvailable)
        {
            if (string.IsNullOrEmpty(pcFile) || !ValidOnDrive(terminalFile, drive)) return false;
            return Add(r =>
            {
                string source = OnDrive(r, drive, terminalFile);
                if (!File.Exists(source))
                    return Report(r, StatusNotAvailable, terminalFile + " not available on drive " + drive, continueWhenNotAvailable);
                string target = pcFile;
                for (int i = 1; File.Exists(target) && type >= DownType.NewExtension; i++)
                    target = type == DownType.NewExtension
                        ? Path.ChangeExtension(pcFile, i.ToString("000"))
                        : Path.Combine(Path.GetDirectoryName(pcFile), Path.GetFileNameWithoutExtension(pcFile) + i + Path.GetExtension(pcFile));
                return Transfer(r, source, target, type == DownType.Append);
            });
        }

        public bool AddTransmitFileToTerminal(string pcFile, string terminalFile, short drive, bool continueWhenNotAvailable)
        {
            if (!File.Exists(pcFile) || !ValidOnDrive(terminalFile, drive)) return false;
            return Add(r =>
            {
                if (!File.Exists(pcFile))
                    return Report(r, StatusNotAvailable, pcFile + " not available", continueWhenNotAvailable);
                Directory.CreateDirectory(Path.Combine(r.Folder, drive.ToString()));
                return Transfer(r, pcFile, OnDrive(r, drive, terminalFile), false);
            });
        }

        public bool AddGetTerminalFileList(string pattern, short drive)
        {
            if (!ValidOnDrive(pattern, drive)) return false;
            return Add(r => Answer(r, string.Format("Files {0} on drive {1}: {2}", pattern, drive, string.Join(", ", Matching(r, pattern, drive)))));
        }

        public bool AddDeleteTerminalFiles(string pattern, short drive)
        {
            if (!ValidOnDrive(pattern, drive)) return false;
            return Add(r =>
            {
                string[] names = Matching(r, pattern, drive);
                foreach (string name in names) File.Delete(OnDrive(r, drive, name));
                return Answer(r, string.Format("Deleted {0} on drive {1}: {2}", pattern, drive, string.Join(", ", names)));
            });
        }

        public bool AddSetVariable(string key, string value)
        {
            if (string.IsNullOrEmpty(key)) return false;
            return Add(r =>
            {
                Dictionary<string, string> variables = Variables(r);
                variables[key] = value;
                File.WriteAllLines(Path.Combine(r.Folder, "variables.txt"), variables.Select(v => v.Key + "=" + v.Value));
                return Answer(r, string.Format("Variable {0} set to {1}", key, value));
            });
        }

        public bool AddGetVariables(string key, bool includeTerminalId, VariableDataFormat format)
        {
            if (string.IsNullOrEmpty(key)) return false;
            return Add(r =>
            {
                var found = Variables(r).Where(v => Matches(v.Key, key)).ToList();
                if (found.Count == 0) return Answer(r, "No variable " + key);
                foreach (var v in found)
                    Answer(r, (includeTerminalId ? r.Terminal[0] + ":" : "") + Formatted(v.Key, v.Value, format));
                return true;
            });
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) StopProtocol();
            base.Dispose(disposing);
        }

        private void Poll(Run r, CommType type, int count, string opened)
        {
            if (!Directory.Exists(r.Folder))
                Report(r, StatusPortUnavailable, Path.GetFileName(r.Folder) + " could not be opened", false);
            else
            {
                Answer(r, opened);
                int sessions = 0, unanswered = 0;
                bool answered = false;
                while (!r.Stopped && !(type == CommType.Success && sessions >= count) && !(type == CommType.NoAnswer && unanswered >= count))
                {
                    // A terminal that stays in reach is served once; it has to leave and come back.
                    bool answers = File.Exists(Path.Combine(r.Folder, "terminal.txt"));
                    if (answers && !answered)
                    {
                        Session(r);
                        sessions++;
                    }
                    else if (!answers) unanswered++;
                    answered = answers;
                    if (!r.Stopped) Thread.Sleep(PollMilliseconds);
                }
                Answer(r, "Protocol ended");
            }
            lock (tasks)
                if (run == r) run = null;
        }

        private void Session(Run r)
        {
            r.Terminal = File.ReadAllLines(Path.Combine(r.Folder, "terminal.txt")).Concat(new[] { "", "", "" }).ToArray();
            Raise(r, () => Connected?.Invoke(this, new ConnectedEventArgs(r.Terminal[0])));
            Func<Run, bool>[] queued;
            lock (tasks) queued = tasks.ToArray();
            try
            {
                foreach (Func<Run, bool> task in queued)
                    if (r.Stopped || !task(r)) break;
            }
            catch (Exception e)
            {
                Report(r, StatusError, e.Message, false);
            }
            Answer(r, "Session with ID " + r.Terminal[0] + " ended");
        }

        private bool Add(Func<Run, bool> task)
        {
            lock (tasks) tasks.Add(task);
            return true;
        }

        private void Raise(Run r, Action raise)
        {
            r.Context.Post(_ =>
            {
                if (!r.Stopped) raise();
            }, null);
        }

        private bool Answer(Run r, string information)
        {
            return Report(r, StatusOk, information, true);
        }

        private bool Report(Run r, int status, string information, bool goOn)
        {
            Raise(r, () => StatusInformation?.Invoke(this, new StatusInformationEventArgs(status, information)));
            return goOn;
        }

        private bool Transfer(Run r, string source, string target, bool append)
        {
            byte[] data = File.ReadAllBytes(source);
            Raise(r, () => Progress?.Invoke(this, new ProgressEventArgs(0)));
            using (var stream = new FileStream(target, append ? FileMode.Append : FileMode.Create))
                for (int done = 0; done < data.Length;)
                {
                    int n = Math.Min(ChunkBytes, data.Length - done);
                    stream.Write(data, done, n);
                    done += n;
                    int percent = (int) (done * 100L / data.Length);
                    Raise(r, () => Progress?.Invoke(this, new ProgressEventArgs(percent)));
                }
            Raise(r, () => Progress?.Invoke(this, new ProgressEventArgs(100)));
            return Answer(r, string.Format("{0} to {1}, {2} bytes", Path.GetFileName(source), target, data.Length));
        }

        private static bool ValidOnDrive(string name, short drive)
        {
            return !string.IsNullOrEmpty(name) && drive >= 0 && drive <= 2;
        }

        private static string OnDrive(Run r, short drive, string name)
        {
            return Path.Combine(r.Folder, drive.ToString(), name);
        }

        private static string[] Matching(Run r, string pattern, short drive)
        {
            string folder = Path.Combine(r.Folder, drive.ToString());
            if (!Directory.Exists(folder)) return new string[0];
            return Directory.GetFiles(folder).Select(Path.GetFileName).Where(n => Matches(n, pattern)).OrderBy(n => n).ToArray();
        }

        /// <summary>Wildcards * and ?, case ignored; "*.*" is every name, as on the terminal's disks.</summary>
        private static bool Matches(string name, string pattern)
        {
            if (pattern == "*.*") pattern = "*";
            return Regex.IsMatch(name, "^" + Regex.Escape(pattern).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase);
        }

        private static double ClockOffset(Run r)
        {
            string path = Path.Combine(r.Folder, "clock.txt");
            return File.Exists(path) ? double.Parse(File.ReadAllText(path), System.Globalization.CultureInfo.InvariantCulture) : 0;
        }

        private static Dictionary<string, string> Variables(Run r)
        {
            string path = Path.Combine(r.Folder, "variables.txt");
            var variables = new Dictionary<string, string>();
            if (File.Exists(path))
                foreach (string[] pair in File.ReadAllLines(path).Select(l => l.Split(new[] { '=' }, 2)).Where(p => p.Length == 2))
                    variables[pair[0]] = pair[1];
            return variables;
        }

        private static string Formatted(string key, string value, VariableDataFormat format)
        {
            switch (format)
            {
                case VariableDataFormat.Csv:
                    return string.Format("\"{0}\",\"{1}\"", key.Replace("\"", "\"\""), value.Replace("\"", "\"\""));
                case VariableDataFormat.Hex:
                    return key + "=" + BitConverter.ToString(Encoding.UTF8.GetBytes(value)).Replace("-", "");
                default:
                    return key + "=" + value;
            }
        }

        private class Run
        {
            public SynchronizationContext Context;
            public volatile bool Stopped;
            public string Folder;
            public string[] Terminal;
        }
    }
}
