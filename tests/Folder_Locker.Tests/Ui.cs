using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Folder_Locker.Tests
{
    /// <summary>
    /// Acts as a user on the program's windows: Run performs an action and answers, in order, each window
    /// that opens meanwhile (message boxes and file dialogs are forms under Mono), and returns what each
    /// of those windows said: a message box's text, else the window's title.
    /// </summary>
    public static class Ui
    {
        private const BindingFlags Hidden = BindingFlags.Instance | BindingFlags.NonPublic;

        public static List<string> Run(Action action, params Action<Form>[] answers)
        {
            var pending = new Queue<Action<Form>>(answers);
            var seen = new HashSet<Form>(Application.OpenForms.Cast<Form>());
            var said = new List<string>();
            DateTime deadline = DateTime.Now.AddSeconds(20);
            using (var timer = new Timer { Interval = 50 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (Form form in Application.OpenForms.Cast<Form>().ToList())
                    {
                        if (!form.Visible || !seen.Add(form))
                            continue;
                        said.Add((string)form.GetType().GetField("msgbox_text", Hidden)?.GetValue(form) ?? form.Text);
                        Action<Form> answer = pending.Count > 0 ? pending.Dequeue() : f => f.Close();
                        form.BeginInvoke((Action)(() => answer(form)));
                    }
                    if (DateTime.Now > deadline)
                    {
                        said.Add("(timed out)");
                        deadline = DateTime.MaxValue;
                        foreach (Form form in seen.Where(f => f.Visible).ToList())
                            form.Close();
                    }
                };
                timer.Start();
                action();
            }
            return said;
        }

        public static Action<Form> Click(string text)
        {
            return form => All(form).OfType<Button>().First(b => b.Text.Replace("&", "") == text).PerformClick();
        }

        public static void Close(Form form)
        {
            form.Close();
        }

        /// <summary>Types the paths into an open file dialog, quoted when there are several, and presses Open.</summary>
        public static Action<Form> Open(params string[] paths)
        {
            return form =>
            {
                object dialog = Owner(form);
                ((ComboBox)typeof(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog)).Text =
                    paths.Length == 1 ? paths[0] : string.Join(" ", paths.Select(p => "\"" + p + "\""));
                ((Button)typeof(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog)).PerformClick();
            };
        }

        /// <summary>Picks the folder in an open folder browser and presses OK.</summary>
        public static Action<Form> Browse(string path)
        {
            return form =>
            {
                ((FolderBrowserDialog)Owner(form)).SelectedPath = path;
                Click("OK")(form);
            };
        }

        /// <summary>Presses a key in a control, as the keyboard would.</summary>
        public static void Key(Control control, Keys key)
        {
            typeof(Control).GetMethod("OnKeyDown", Hidden).Invoke(control, new object[] { new KeyEventArgs(key) });
        }

        public static void Type(Form form, string box, string text)
        {
            Find<TextBox>(form, box).Text = text;
        }

        public static T Find<T>(Control parent, string name) where T : Control
        {
            return (T)parent.Controls.Find(name, true).Single();
        }

        public static ToolStripItem Menu(Form form, string text)
        {
            return Items(form.MainMenuStrip.Items).First(i => i.Text == text);
        }

        private static object Owner(Form form)
        {
            return form.GetType().GetField("owner", Hidden).GetValue(form);
        }

        private static IEnumerable<Control> All(Control parent)
        {
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(All(c)));
        }

        private static IEnumerable<ToolStripItem> Items(ToolStripItemCollection items)
        {
            return items.Cast<ToolStripItem>().SelectMany(i =>
                new[] { i }.Concat(i is ToolStripDropDownItem d ? Items(d.DropDownItems) : Enumerable.Empty<ToolStripItem>()));
        }
    }
}
