// Stand-in for the Infragistics WinForms labels, buttons, group box, editors and tab control: each derives from the
// nearest WinForms control and does its work; an Appearance sets the colours and text alignment it names.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum GradientStyle { Default, None, Vertical, Horizontal }
    public enum GradientAlignment { Default, Element, Client, Form, Container }
    public enum UIElementBorderStyle { Default, None, Solid, Dashed, Dotted }
    public enum TextTrimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum HeaderStyle { Default, Standard, WindowsXPCommand }
    public enum ButtonDisplayStyle { Always, OnMouseEnter, OnMouseEnterOrFocus, Never }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }

    /// <summary>A list of values a column or editor can offer.</summary>
    public class ValueListItem { public object DataValue; public string DisplayText; }
    public class ValueListItemsCollection : List<ValueListItem> { public ValueListItem Add(object dataValue, string displayText) { var i = new ValueListItem { DataValue = dataValue, DisplayText = displayText }; base.Add(i); return i; } }
    public class ValueList { public ValueListItemsCollection ValueListItems { get; } = new ValueListItemsCollection(); }

    public class Appearance
    {
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public Color BorderColor { get; set; }
        public Color ForeColor { get; set; }
        public TextTrimming TextTrimming { get; set; }
        /// <summary>"Left", "Center" or "Right".</summary>
        public string TextHAlignAsString { get; set; } = "";
        /// <summary>"Top", "Middle" or "Bottom".</summary>
        public string TextVAlignAsString { get; set; } = "";

        /// <summary>
        /// Only BackColor and ForeColor reach the control in this stub. BackColor2, the gradient
        /// settings, BorderColor and TextTrimming are stored but never drawn, whereas Infragistics
        /// paints a gradient, a border colour and trimmed text from them.
        /// </summary>
        internal void ApplyColours(Control c)
        {
            if (!BackColor.IsEmpty) c.BackColor = BackColor;
            if (!ForeColor.IsEmpty) c.ForeColor = ForeColor;
        }

        internal ContentAlignment Align(ContentAlignment current)
        {
            int h = TextHAlignAsString == "Left" ? 0 : TextHAlignAsString == "Center" ? 1 : TextHAlignAsString == "Right" ? 2 : -1;
            int v = TextVAlignAsString == "Top" ? 0 : TextVAlignAsString == "Middle" ? 1 : TextVAlignAsString == "Bottom" ? 2 : -1;
            int bits = (int)current, curV = bits >= 0x100 ? 2 : bits >= 0x10 ? 1 : 0, curH = (bits >> (4 * curV)) / 2;
            if (h < 0) h = curH;
            if (v < 0) v = curV;
            return (ContentAlignment)((1 << h) << (4 * v));
        }
    }
}

namespace Infragistics.Win.Misc
{
    public class UltraLabel : Label
    {
        private Appearance appearance;
        public Appearance Appearance
        {
            get { return appearance; }
            set { appearance = value; if (value != null) { value.ApplyColours(this); TextAlign = value.Align(TextAlign); } }
        }
    }

    public class UltraButton : Button { }

    public class UltraGroupBox : GroupBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public event EventHandler ValueChanged;
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); ValueChanged?.Invoke(this, e); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class UltraNumericEditor : NumericUpDown
    {
        private string maskInput = "";
        public UltraNumericEditor() { Minimum = int.MinValue; Maximum = int.MaxValue; }

        /// <summary>"nnnnn" allows five digits, "-nnn.nn" a sign, three digits and two decimals.</summary>
        public string MaskInput
        {
            get { return maskInput; }
            set
            {
                maskInput = value ?? "";
                string[] parts = maskInput.TrimStart('-').Split('.');
                int whole = parts[0].Count(ch => ch == 'n'), dec = parts.Length > 1 ? parts[1].Count(ch => ch == 'n') : 0;
                DecimalPlaces = dec;
                Maximum = (decimal)Math.Pow(10, whole) - (decimal)Math.Pow(10, -dec);
                Minimum = maskInput.StartsWith("-") ? -Maximum : 0;
            }
        }

        /// <summary>
        /// This is only stored in this stub. The NumericUpDown always shows its spin buttons, while
        /// Infragistics hides them when this is Never.
        /// </summary>
        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
    }
}

namespace Infragistics.Win.UltraWinMaskedEdit
{
    public enum EditAsType { UseSpecifiedMask = 0, String = 1, Number = 2 }

    public class UltraMaskedEdit : MaskedTextBox
    {
        /// <summary>
        /// EditAs is only stored here, and InputMask goes to MaskedTextBox.Mask unchanged. Masks
        /// therefore follow MaskedTextBox syntax (0 a required digit, 9 an optional one, L a
        /// letter) instead of Infragistics mask syntax.
        /// </summary>
        public EditAsType EditAs { get; set; }
        /// <summary>The input mask: # and 9 are digits, other characters are kept as typed literals.</summary>
        public string InputMask { get { return Mask; } set { Mask = value ?? ""; } }
    }
}

namespace Infragistics.Win.UltraWinTabControl
{
    /// <summary>A tab: its text and the page it shows.</summary>
    public class UltraTab
    {
        private string text = "";
        private UltraTabPageControl page;
        internal UltraTabControl Owner;

        public string Text { get { return text; } set { text = value ?? ""; if (page != null) page.Text = text; } }
        public UltraTabPageControl TabPage { get { return page; } set { page = value; if (page != null) page.Text = text; } }
        public int Index { get { return Owner == null ? -1 : Owner.Tabs.IndexOf(this); } }
        public bool Active
        {
            get { return Owner != null && page != null && Owner.SelectedTab == page; }
            set { if (value && Owner != null && page != null) { Owner.SelectedTab = page; Owner.ShowShared(); } }
        }
    }

    public class UltraTabPageControl : TabPage { }

    /// <summary>A page whose controls are shown on every tab.</summary>
    public class UltraTabSharedControlsPage : Panel { }

    public class UltraTabsCollection : IEnumerable
    {
        private readonly UltraTabControl owner;
        private readonly List<UltraTab> tabs = new List<UltraTab>();
        internal UltraTabsCollection(UltraTabControl owner) { this.owner = owner; }

        public UltraTab this[int index] { get { return tabs[index]; } }
        public int Count { get { return tabs.Count; } }
        public int IndexOf(UltraTab tab) { return tabs.IndexOf(tab); }
        public IEnumerator GetEnumerator() { return tabs.GetEnumerator(); }

        public void AddRange(UltraTab[] range) { foreach (UltraTab t in range) Add(t); }
        public void Add(UltraTab tab)
        {
            tab.Owner = owner;
            tabs.Add(tab);
            if (tab.TabPage == null) tab.TabPage = new UltraTabPageControl();
            owner.TabPages.Remove(tab.TabPage);        // the tab order is the order the tabs are added in
            owner.TabPages.Insert(tabs.Count - 1, tab.TabPage);
        }
    }

    public class UltraTabControl : TabControl, ISupportInitialize
    {
        private UltraTabSharedControlsPage shared;
        public UltraTabControl() { Tabs = new UltraTabsCollection(this); }

        public UltraTabsCollection Tabs { get; private set; }

        public UltraTabSharedControlsPage SharedControlsPage
        {
            get { return shared; }
            set { shared = value; ShowShared(); }
        }

        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); ShowShared(); }

        internal void ShowShared()
        {
            if (shared == null || SelectedTab == null) return;
            shared.Dock = DockStyle.Fill;
            SelectedTab.Controls.Add(shared);
            shared.SendToBack();
        }

        protected override Control.ControlCollection CreateControlsInstance() { return new PageCollection(this); }

        /// <summary>Takes tab pages as tabs; the shared controls page is kept to be shown on the selected tab.</summary>
        private sealed class PageCollection : TabControl.ControlCollection
        {
            private readonly UltraTabControl owner;
            public PageCollection(UltraTabControl owner) : base(owner) { this.owner = owner; }
            public override void Add(Control value)
            {
                var s = value as UltraTabSharedControlsPage;
                if (s != null) owner.shared = s; else base.Add(value);
            }
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { ShowShared(); }
    }
}
