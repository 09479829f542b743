// Stand-in for the VB6 compatibility controls (Microsoft.VisualBasic.Compatibility.VB6): a drive list (the drive
// letters whose root exists), a folder list showing the path's ancestors and sub-folders (double-click opens one), and
// the TextBox/Label control arrays that index their controls (the TextBox array passes on their TextChanged events).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    public class DriveListBox : ComboBox
    {
        public DriveListBox()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            for (char c = 'a'; c <= 'z'; c++)
                if (Directory.Exists(c + ":\\")) Items.Add(c + ":");
        }

        /// <summary>The selected drive, "c:"; setting it selects the drive that a path or drive name starts with.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Drive
        {
            get { return SelectedItem as string ?? ""; }
            set
            {
                string d = (value ?? "").Length >= 2 ? value.Substring(0, 2).ToLowerInvariant() : "";
                int i = Items.IndexOf(d);
                if (i < 0) throw new IOException("Device unavailable: " + value);
                SelectedIndex = i;
            }
        }
    }

    public class DirListBox : ListBox
    {
        private readonly List<string> paths = new List<string>();
        private string path = "";

        public event EventHandler Change;

        /// <summary>The open folder. Setting it lists the folder's ancestors, the folder, then its sub-folders.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public string Path
        {
            get { return path; }
            set
            {
                string p = (value ?? "").Replace('/', '\\');
                if (p.Length > 3) p = p.TrimEnd('\\');
                if (!Directory.Exists(p)) throw new IOException("Path not found: " + value);
                path = p;
                Fill();
                Change?.Invoke(this, EventArgs.Empty);
            }
        }

        private void Fill()
        {
            var parts = path.TrimEnd('\\').Split('\\');
            paths.Clear();
            BeginUpdate();
            Items.Clear();
            string at = "";
            for (int i = 0; i < parts.Length; i++)
            {
                at = i == 0 ? parts[0] + "\\" : at.TrimEnd('\\') + "\\" + parts[i];
                paths.Add(at);
                Items.Add(new string(' ', 2 * i) + (i == 0 ? at : parts[i]));
            }
            SelectedIndex = parts.Length - 1;
            foreach (string sub in Directory.GetDirectories(path).Select(d => d.Split('\\', '/').Last()).OrderBy(n => n, StringComparer.OrdinalIgnoreCase))
            {
                paths.Add(path.TrimEnd('\\') + "\\" + sub);
                Items.Add(new string(' ', 2 * parts.Length) + sub);
            }
            EndUpdate();
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            if (SelectedIndex >= 0) Path = paths[SelectedIndex];
        }
    }

    /// <summary>A VB6 control array: controls numbered by SetIndex; their events reach the array's handlers once initialised.</summary>
    public abstract class BaseControlArray<T> : Component, ISupportInitialize where T : Control
    {
        private readonly SortedDictionary<short, T> controls = new SortedDictionary<short, T>();
        private bool initialising;

        protected BaseControlArray() { }
        protected BaseControlArray(IContainer container) { container?.Add(this); }

        [IndexerName("Item")]
        public T this[short Index] { get { return controls[Index]; } }

        public void SetIndex(T o, short Index)
        {
            controls[Index] = o;
            if (!initialising) Hook(o);
        }

        public short GetIndex(T o)
        {
            foreach (var kv in controls) if (kv.Value == o) return kv.Key;
            return -1;
        }

        public void BeginInit() { initialising = true; }
        public void EndInit()
        {
            initialising = false;
            foreach (T c in controls.Values) Hook(c);
        }

        protected abstract void Hook(T control);
    }

    public class TextBoxArray : BaseControlArray<TextBox>
    {
        public TextBoxArray() { }
        public TextBoxArray(IContainer Container) : base(Container) { }
        /// <summary>
        /// Only TextChanged is passed on here, whereas the public TextBoxArray also exposes and
        /// passes on the other TextBox events, such as Click and KeyPress.
        /// </summary>
        public event EventHandler TextChanged;
        protected override void Hook(TextBox c) { c.TextChanged -= OnText; c.TextChanged += OnText; }
        private void OnText(object sender, EventArgs e) { TextChanged?.Invoke(sender, e); }
    }

    public class LabelArray : BaseControlArray<Label>
    {
        public LabelArray() { }
        public LabelArray(IContainer Container) : base(Container) { }
        /// <summary>
        /// This stub hooks nothing, so a label's events never reach the array; the public
        /// LabelArray exposes label events such as Click and passes them on.
        /// </summary>
        protected override void Hook(Label c) { }
    }
}
