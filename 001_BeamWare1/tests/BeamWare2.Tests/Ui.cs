using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using BeamWare2;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BeamWare2.Tests
{
    /// <summary>
    /// One UI thread for all tests, with a message loop, as the program has: the tests' bodies run on
    /// it, and the dialogs they open are answered by the handlers given to Expect.
    /// </summary>
    public sealed class Ui : IDisposable
    {
        private readonly Thread thread;
        private Form host;
        private readonly List<KeyValuePair<Func<Form, bool>, Action<Form>>> expected = new List<KeyValuePair<Func<Form, bool>, Action<Form>>>();
        private readonly HashSet<Action<Form>> optional = new HashSet<Action<Form>>();
        private readonly List<string> unexpected = new List<string>();
        private readonly Dictionary<Form, DateTime> seen = new Dictionary<Form, DateTime>();
        private readonly HashSet<Form> handled = new HashSet<Form>();
        private readonly BwBase.SBProperties storedSettings = new BwBase.SBProperties();
        private readonly bool settingsStored;

        public Ui()
        {
            // The windows keep the program's settings when they close; the user's own come back at the end.
            using (Microsoft.Win32.RegistryKey key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Program.SettingsKey))
                settingsStored = key != null;
            storedSettings.loadFromRegistry(Program.SettingsKey);
            BeamWare1.Tests.HostFolder.Prepare();
            string from = Path.GetDirectoryName(new Uri(typeof(Ui).Assembly.CodeBase).LocalPath);
            foreach (string f in Directory.GetFiles(from, "cfg-COM*.ini"))
                File.Copy(f, Path.Combine(Application.StartupPath, Path.GetFileName(f)), true);
            ManualResetEvent ready = new ManualResetEvent(false);
            thread = new Thread(delegate()
            {
                host = new Form();
                IntPtr handle = host.Handle;
                System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
                timer.Interval = 50;
                timer.Tick += delegate { Answer(); };
                timer.Start();
                ready.Set();
                Application.Run();
            });
            thread.SetApartmentState(ApartmentState.STA);
            thread.IsBackground = true;
            thread.Start();
            ready.WaitOne();
        }

        /// <summary>Runs the body on the UI thread; fails when a dialog came that nothing expected, or an expected one did not come.</summary>
        public void Run(Action body)
        {
            Exception error = null;
            IAsyncResult done = host.BeginInvoke((MethodInvoker)delegate
            {
                try
                {
                    body();
                }
                catch (Exception e)
                {
                    error = e;
                }
                Window.CloseAll();
            });
            Assert.True(done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(5)), "The UI thread did not finish the test.");
            string[] missed = expected.Where(x => !optional.Contains(x.Value)).Select(x => x.Value.Method.Name).ToArray();
            string[] wrong = unexpected.ToArray();
            expected.Clear();
            optional.Clear();
            unexpected.Clear();
            if (error != null) throw new Exception("On the UI thread: " + error.Message, error);
            Assert.Empty(wrong);
            Assert.Empty(missed);
        }

        /// <summary>The next modal dialog that matches is given to the handler (once); an optional one may stay away.</summary>
        public void Expect(Func<Form, bool> match, Action<Form> handler, bool isOptional = false)
        {
            expected.Add(new KeyValuePair<Func<Form, bool>, Action<Form>>(match, handler));
            if (isOptional) optional.Add(handler);
        }

        public void Expect<T>(Action<T> handler) where T : Form
        {
            Expect(f => f is T, f => handler((T)f));
        }

        /// <summary>A message box, answered with the result; its text goes to the list when one is given.</summary>
        public void ExpectMessage(DialogResult answer, List<string> texts = null, bool isOptional = false)
        {
            Expect(f => f.GetType().Name == "MessageBoxForm", f =>
            {
                if (texts != null) texts.Add(MessageText(f));
                f.DialogResult = answer;
            }, isOptional);
        }

        /// <summary>The program's open or save file dialog, answered with the file.</summary>
        public void ExpectFile(string path)
        {
            Expect(f => f.GetType().Name == "DialogForm", f =>
            {
                f.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = path;
                f.Controls.OfType<Button>().First(b => b.Text == "Save" || b.Text == "Open").PerformClick();
            });
        }

        /// <summary>Network - Scan Network in the given mode (the name of its radio button).</summary>
        public void Scan(FormBeamWare2 window, string mode)
        {
            Expect<FormSelectReadNetworkMode>(f =>
            {
                ((RadioButton)f.Controls.Find(mode, true)[0]).Checked = true;
                f.DialogResult = DialogResult.OK;
            });
            Expect<FormProgressDetectColumns>(f => { });
            Window.Click(window, "Network", "Scan Network");
        }

        public static string MessageText(Form box)
        {
            // Mono's message box paints its text; it keeps it in a field.
            var field = box.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
            return field == null ? "" : (string)field.GetValue(box);
        }

        private void Answer()
        {
            foreach (Form form in new ArrayList(Application.OpenForms))
            {
                if (!form.Modal || !form.Visible) continue;
                int i = expected.FindIndex(x => x.Key(form));
                if (handled.Contains(form)) continue;
                if (i >= 0 && !seen.ContainsKey(form))
                {
                    handled.Add(form);
                    Action<Form> handler = expected[i].Value;
                    expected.RemoveAt(i);
                    // Answered after this tick, so dialogs the answer opens are answered too.
                    host.BeginInvoke((MethodInvoker)delegate
                    {
                        try
                        {
                            handler(form);
                        }
                        catch (Exception e)
                        {
                            unexpected.Add("Answering " + form.GetType().Name + ": " + e);
                            form.DialogResult = DialogResult.Cancel;
                        }
                    });
                    return;
                }
                // A dialog nothing waits for is closed after a while, so the test fails instead of hanging.
                if (!seen.ContainsKey(form)) seen[form] = DateTime.Now;
                else if ((DateTime.Now - seen[form]).TotalSeconds > 20)
                {
                    unexpected.Add(form.GetType().Name + ": " + form.Text + " " + MessageText(form));
                    form.DialogResult = DialogResult.Cancel;
                }
            }
        }

        public void Dispose()
        {
            host.Invoke((MethodInvoker)delegate { Application.ExitThread(); });
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(Program.SettingsKey, false);
            if (settingsStored) storedSettings.saveToRegistry(Program.SettingsKey);
        }
    }

    [CollectionDefinition("BeamWare II window")]
    public class WindowCollection : ICollectionFixture<Ui> { }
}
