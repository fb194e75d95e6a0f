using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Microsoft.Win32;

namespace LauncherTests
{
    /// <summary>
    /// Drives a launcher window as a user would: calls its handlers, answers the file dialogs they
    /// open with FileName (Cancel when null), closes message boxes (noting their text), and reads
    /// the command lines the stand-ins in stubs/ logged. Folder is a new folder for the test's files.
    /// </summary>
    public sealed class LauncherHarness : IDisposable
    {
        public string FileName;
        public readonly List<string> Messages = new List<string>();
        public readonly string Stubs;
        public readonly string Folder = Path.Combine(Path.GetTempPath(), "launcher-" + Guid.NewGuid().ToString("N"));
        private readonly string Log;
        private readonly System.Windows.Forms.Timer Ticker = new System.Windows.Forms.Timer { Interval = 100 };

        public LauncherHarness()
        {
            string kit = (string)Registry.LocalMachine.OpenSubKey(@"SOFTWARE\Microsoft\Halo 2").GetValue("tools_directory");
            Stubs = Path.GetFullPath(Path.Combine(kit, ".."));
            Log = Path.Combine(Stubs, "launched.log");
            File.Delete(Log);
            Directory.CreateDirectory(Folder);
            Ticker.Tick += (s, e) => Answer();
            Ticker.Start();
        }

        private static IEnumerable<Control> All(Control Parent)
        {
            foreach (Control C in Parent.Controls) {
                yield return C;
                foreach (Control D in All(C)) yield return D;
            }
        }

        private void Answer()
        {
            foreach (Form F in Application.OpenForms.Cast<Form>().ToList()) {
                if (!F.Visible) continue;
                var Buttons = All(F).OfType<Button>().ToList();
                Button Open = Buttons.FirstOrDefault(B => B.Text == "Open");
                if (F.GetType().FullName.Contains("MessageBox")) {
                    Messages.Add(F.Text + ": " + F.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(F));
                    F.Close();
                }
                else if (Open != null && FileName != null) {
                    All(F).OfType<ComboBox>().First(C => C.GetType() == typeof(ComboBox) && C.DropDownStyle == ComboBoxStyle.DropDown).Text = FileName;
                    Open.PerformClick();
                }
                else if (Open != null) {
                    Buttons.First(B => B.Text == "Cancel").PerformClick();
                }
            }
        }

        /// <summary>
        /// The kit folder that tools_directory names.
        /// </summary>
        public string Kit
        {
            get { return Stubs + "/kit/"; }
        }

        public string NewFile(string RelativePath, byte[] Content)
        {
            string FilePath = Path.Combine(Folder, RelativePath);
            Directory.CreateDirectory(Path.GetDirectoryName(FilePath));
            File.WriteAllBytes(FilePath, Content);
            return FilePath;
        }

        public void Click(Form Window, string Handler)
        {
            Window.GetType().GetMethod(Handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Window, new object[] { Window, EventArgs.Empty });
        }

        public static T Control<T>(Form Window, string Name)
        {
            return (T)Window.GetType().GetField(Name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Window);
        }

        /// <summary>
        /// Waits until the stand-ins have logged Count lines, then returns them and starts a new log.
        /// </summary>
        public string[] Logged(int Count)
        {
            string[] Lines = new string[0];
            for (int i = 0; i < 100 && Lines.Length < Count; i++) {
                Thread.Sleep(50);
                if (File.Exists(Log)) Lines = File.ReadAllLines(Log);
            }
            File.Delete(Log);
            return Lines;
        }

        /// <summary>
        /// Command lines as the stand-ins log them: Mono splits a command line by shell rules,
        /// which drop the backslashes, and the quotes are gone from the arguments.
        /// </summary>
        public static string[] AsLogged(params string[] Lines)
        {
            return Lines.Select(L => L.Replace("\\", "")).ToArray();
        }

        public void Dispose()
        {
            Ticker.Dispose();
            Directory.Delete(Folder, true);
        }
    }
}
