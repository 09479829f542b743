/*
 * Builds a dialog in code that edits one label layout template. InitializeComponent calls
 * AddNumber and AddChoice, which both go through AddRow, so each field becomes a caption and
 * control stacked 26 pixels below the one before, and the OK and Cancel buttons go under the last
 * row. The template constructor copies a template's values into the controls, clamping each number
 * to its control's range. GetTemplate reads the controls back into a new template, and
 * SaveTemplate tells the caller whether the dialog was closed with OK, which happens only once a
 * non-blank name is entered.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using LabelCreator;

namespace lorviNor.pDesigner
{
    /// <summary>
    /// Dialog that edits one layout template: name, page size and margins, rows and columns of
    /// panels, panel size and gaps, panel shape and orientation. Sizes are in inches.
    /// </summary>
    public class TemplateCreatorForm : Form
    {
        private IContainer components;
        private ErrorProvider errorProvider1;
        private TextBox nameTextBox;
        private ComboBox panelShapeComboBox;
        private ComboBox orientationComboBox;
        private NumericUpDown roundingUpDown;
        private NumericUpDown rowsUpDown;
        private NumericUpDown columnsUpDown;
        private NumericUpDown pageWidthUpDown;
        private NumericUpDown pageHeightUpDown;
        private NumericUpDown pageMarginHorizontalUpDown;
        private NumericUpDown pageMarginVerticalUpDown;
        private NumericUpDown panelWidthUpDown;
        private NumericUpDown panelHeightUpDown;
        private NumericUpDown panelMarginHorizontalUpDown;
        private NumericUpDown panelMarginVerticalUpDown;
        private Button okButton;
        private Button cancelButton;
        /// <summary>
        /// Y position of the next row in client pixels; AddRow advances it, and InitializeComponent
        /// places the buttons and sizes the form from its final value, so every row must be added
        /// before those steps.
        /// </summary>
        private int nextRowY = 12;

        public TemplateCreatorForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The template is only read, never reassigned. The combo boxes hold the enum values added
        /// by AddChoice, so a shape or orientation is matched by value.
        /// </summary>
        public TemplateCreatorForm(ref LabelLayoutTemplate template) : this()
        {
            nameTextBox.Text = template.Name;
            panelShapeComboBox.SelectedItem = template.PanelShape;
            orientationComboBox.SelectedItem = template.Orientation;
            // Values outside a control's range are clamped, not rejected: a row count of 0 shows
            // as 1, because rowsUpDown has a minimum of 1.
            SetValue(roundingUpDown, template.PanelShapeRounding);
            SetValue(rowsUpDown, template.NumPanelsVertical);
            SetValue(columnsUpDown, template.NumPanelsHorizontal);
            SetValue(pageWidthUpDown, template.PageSizeHorizontal);
            SetValue(pageHeightUpDown, template.PageSizeVertical);
            SetValue(pageMarginHorizontalUpDown, template.PageMarginHorizontal);
            SetValue(pageMarginVerticalUpDown, template.PageMarginVertical);
            SetValue(panelWidthUpDown, template.PanelSizeHorizontal);
            SetValue(panelHeightUpDown, template.PanelSizeVertical);
            SetValue(panelMarginHorizontalUpDown, template.PanelMarginHorizontal);
            SetValue(panelMarginVerticalUpDown, template.PanelMarginVertical);
        }

        /// <summary>True when the dialog was closed with OK.</summary>
        public bool SaveTemplate()
        {
            return DialogResult == DialogResult.OK;
        }

        /// <summary>A new template holding the values shown in the dialog.</summary>
        public LabelLayoutTemplate GetTemplate()
        {
            LabelLayoutTemplate template = new LabelLayoutTemplate();
            template.Name = nameTextBox.Text.Trim();
            // The casts hold because AddChoice fills the boxes only with values of these enums and
            // selects the first one, and a DropDownList box cannot be cleared by typing.
            template.PanelShape = (LabelLayoutTemplate.PanelShapeEnum)panelShapeComboBox.SelectedItem;
            template.Orientation = (LabelLayoutTemplate.OrientationEnum)orientationComboBox.SelectedItem;
            template.PanelShapeRounding = (float)roundingUpDown.Value;
            // Counts are whole numbers in the dialog but are stored as float in the template.
            template.NumPanelsVertical = (float)rowsUpDown.Value;
            template.NumPanelsHorizontal = (float)columnsUpDown.Value;
            template.PageSizeHorizontal = (float)pageWidthUpDown.Value;
            template.PageSizeVertical = (float)pageHeightUpDown.Value;
            template.PageMarginHorizontal = (float)pageMarginHorizontalUpDown.Value;
            template.PageMarginVertical = (float)pageMarginVerticalUpDown.Value;
            template.PanelSizeHorizontal = (float)panelWidthUpDown.Value;
            template.PanelSizeVertical = (float)panelHeightUpDown.Value;
            template.PanelMarginHorizontal = (float)panelMarginHorizontalUpDown.Value;
            template.PanelMarginVertical = (float)panelMarginVerticalUpDown.Value;
            return template;
        }

        /// <summary>
        /// NumericUpDown.Value throws ArgumentOutOfRangeException outside Minimum..Maximum, so the
        /// value is clamped first. For example, 1500 becomes 1000 (every AddNumber maximum) and -2
        /// becomes 0 or the control's minimum.
        /// </summary>
        private static void SetValue(NumericUpDown box, float value)
        {
            box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, (decimal)value));
        }

        /// <summary>
        /// The OK button has no DialogResult of its own, so this handler decides. Setting the
        /// form's DialogResult closes a modal dialog; returning early keeps it open with the error
        /// icon shown.
        /// </summary>
        private void okButton_Click(Object sender, EventArgs e)
        {
            // The name becomes the file name, so the dialog stays open until one is given.
            if (nameTextBox.Text.Trim().Length == 0)
            {
                errorProvider1.SetError(nameTextBox, "Enter a name for the layout.");
                return;
            }
            DialogResult = DialogResult.OK;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Count fields (0 decimals) step by 1, and inch fields step by 0.125. Minimum is set
        /// before Value so that a start value equal to a non-zero minimum is accepted.
        /// </summary>
        private NumericUpDown AddNumber(string caption, string name, int decimals, decimal minimum, decimal value)
        {
            NumericUpDown box = new NumericUpDown();
            box.Name = name;
            box.DecimalPlaces = decimals;
            box.Increment = decimals == 0 ? 1m : 0.125m;
            box.Minimum = minimum;
            box.Maximum = 1000m;
            box.Value = value;
            AddRow(caption, box);
            return box;
        }

        /// <summary>
        /// DropDownList limits the choice to the enum's values. Selecting index 0 makes sure
        /// SelectedItem is never null when GetTemplate casts it.
        /// </summary>
        private ComboBox AddChoice(string caption, string name, Type enumType)
        {
            ComboBox box = new ComboBox();
            box.Name = name;
            box.DropDownStyle = ComboBoxStyle.DropDownList;
            foreach (object value in Enum.GetValues(enumType))
            {
                box.Items.Add(value);
            }
            box.SelectedIndex = 0;
            AddRow(caption, box);
            return box;
        }

        /// <summary>
        /// TabIndex is read before the label and control are added, so tab order follows row order.
        /// The first control gets 0, the second 2, and so on, since each row adds two controls. The
        /// label is 3 pixels lower so its text lines up with the control.
        /// </summary>
        private void AddRow(string caption, Control box)
        {
            Label label = new Label();
            label.AutoSize = true;
            label.Location = new Point(12, nextRowY + 3);
            label.Text = caption;
            box.Location = new Point(160, nextRowY);
            box.Size = new Size(130, 20);
            box.TabIndex = this.Controls.Count;
            this.Controls.Add(label);
            this.Controls.Add(box);
            nextRowY += 26;
        }

        /// <summary>
        /// The order of the calls sets both the screen order and the tab order. With 14 rows,
        /// nextRowY ends at 12 + 14 × 26 = 376, so the buttons sit at y 386 and the client area is
        /// 421 high. There are 28 controls before the buttons, so OK gets tab index 28 and Cancel
        /// 29.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            this.errorProvider1 = new ErrorProvider(this.components);
            this.SuspendLayout();
            this.nameTextBox = new TextBox();
            this.nameTextBox.Name = "nameTextBox";
            AddRow("Name:", this.nameTextBox);
            this.pageWidthUpDown = AddNumber("Page Width:", "pageWidthUpDown", 4, 0m, 8.5m);
            this.pageHeightUpDown = AddNumber("Page Height:", "pageHeightUpDown", 4, 0m, 11m);
            this.pageMarginHorizontalUpDown = AddNumber("Page Margin Horizontal:", "pageMarginHorizontalUpDown", 4, 0m, 0m);
            this.pageMarginVerticalUpDown = AddNumber("Page Margin Vertical:", "pageMarginVerticalUpDown", 4, 0m, 0m);
            this.rowsUpDown = AddNumber("Rows:", "rowsUpDown", 0, 1m, 1m);
            this.columnsUpDown = AddNumber("Columns:", "columnsUpDown", 0, 1m, 1m);
            this.panelWidthUpDown = AddNumber("Panel Width:", "panelWidthUpDown", 4, 0m, 0m);
            this.panelHeightUpDown = AddNumber("Panel Height:", "panelHeightUpDown", 4, 0m, 0m);
            this.panelMarginHorizontalUpDown = AddNumber("Panel Margin Width:", "panelMarginHorizontalUpDown", 4, 0m, 0m);
            this.panelMarginVerticalUpDown = AddNumber("Panel Margin Height:", "panelMarginVerticalUpDown", 4, 0m, 0m);
            this.panelShapeComboBox = AddChoice("Panel Shape:", "panelShapeComboBox", typeof(LabelLayoutTemplate.PanelShapeEnum));
            this.roundingUpDown = AddNumber("Panel Shape Rounding:", "roundingUpDown", 4, 0m, 0m);
            this.orientationComboBox = AddChoice("Orientation:", "orientationComboBox", typeof(LabelLayoutTemplate.OrientationEnum));
            // 
            // okButton
            // 
            this.okButton = new Button();
            this.okButton.Location = new Point(134, nextRowY + 10);
            this.okButton.Name = "okButton";
            this.okButton.Size = new Size(75, 23);
            this.okButton.TabIndex = this.Controls.Count;
            this.okButton.Text = "OK";
            this.okButton.UseVisualStyleBackColor = true;
            this.okButton.Click += new EventHandler(this.okButton_Click);
            // 
            // cancelButton
            // 
            this.cancelButton = new Button();
            this.cancelButton.DialogResult = DialogResult.Cancel;
            this.cancelButton.Location = new Point(215, nextRowY + 10);
            this.cancelButton.Name = "cancelButton";
            this.cancelButton.Size = new Size(75, 23);
            this.cancelButton.TabIndex = this.Controls.Count + 1;
            this.cancelButton.Text = "Cancel";
            this.cancelButton.UseVisualStyleBackColor = true;
            // 
            // TemplateCreatorForm
            // 
            this.AcceptButton = this.okButton;
            this.CancelButton = this.cancelButton;
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(310, nextRowY + 45);
            this.Controls.Add(this.okButton);
            this.Controls.Add(this.cancelButton);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "TemplateCreatorForm";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Label Layout Template";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
