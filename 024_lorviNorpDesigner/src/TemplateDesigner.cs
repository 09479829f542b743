/*
 * Lists label layout templates read from XML files in one folder, previews the selected one, and
 * lets the user create, edit or delete templates. On load, each file in the folder is deserialized
 * into layoutList, which becomes the grid's data source, so changes to the list show up as grid
 * rows. The New, Edit and Delete handlers first write to or delete from the folder and then update
 * layoutList, keeping each file name equal to the template name plus ".xml". Selection changes and
 * closed dialogs call UpdatePreview, which hands the selected template to the preview control and
 * repaints it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using LabelCreator;
using System.IO;

namespace lorviNor.pDesigner
{
    public class TemplateDesigner : Form
    {
        private IContainer components;
        private Button DeleteButton;
        private Button EditButton;
        private Button newButton;
        private DataGridView layoutGridView;
        private Button SaveButton;
        private Button CloseButton;
        private GroupBox groupBox1;
        private GroupBox groupBox2;
        private BindingSource labelLayoutTemplateBindingSource;
        private templatePreview templatePreview1;
        private DataGridViewTextBoxColumn panelShapeDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn orientationDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn nameDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn panelShapeRoundingDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn numPanelsVerticalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn numPanelsHorizontalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn pageSizeHorizontalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn pageSizeVerticalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn pageMarginVerticalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn pageMarginHorizontalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn panelSizeVerticalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn panelSizeHorizontalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn panelMarginVerticalDataGridViewTextBoxColumn;
        private DataGridViewTextBoxColumn panelMarginHorizontalDataGridViewTextBoxColumn;

        /// <summary>
        /// Shared by the load, new and edit paths to read and write template XML.
        /// </summary>
        LabelTemplateXMLSerializer xmlSerializer = new LabelTemplateXMLSerializer();
        /// <summary>
        /// Holds the templates in grid row order. Row indexes from layoutGridView.SelectedRows are
        /// used directly as indexes into this list, so the two must stay in the same order.
        /// </summary>
        BindingList<LabelLayoutTemplate> layoutList = new BindingList<LabelLayoutTemplate>();
        public TemplateDesigner()
        {
            InitializeComponent();
        }

        private void TemplateDesigner_Load(Object sender, EventArgs e)
        {
            LoadTemplateDataGrid();
        }

        /// <summary>
        /// Reads every file the folder holds, with no filter on extension. Setting DataSource here
        /// replaces the typed BindingSource set up in InitializeComponent. Because
        /// AutoGenerateColumns is false, only the designed columns appear, each bound by its
        /// DataPropertyName.
        /// </summary>
        private void LoadTemplateDataGrid()
        {
            foreach (string file in Directory.GetFiles("C:\\Router-SELTEVIA\\LabelTemplates\\Layouts\\"))
            {
                LabelLayoutTemplate layout = xmlSerializer.DeserializeLabelLayoutTemplate(file);
                layoutList.Add(layout);
            }
            layoutGridView.DataSource = layoutList;
        }

        /// <summary>
        /// Does nothing unless exactly one row is selected, and the index check keeps the lookup
        /// inside layoutList. With no selection, the preview keeps showing the previous template.
        /// </summary>
        public void UpdatePreview()
        {
            if ((layoutGridView.SelectedRows.Count == 1) && (layoutGridView.SelectedRows[0].Index < layoutList.Count))
            {
                templatePreview1.UpdateTemplate(layoutList[layoutGridView.SelectedRows[0].Index]);
                templatePreview1.Refresh();
            }
        }

        private void newButton_Click(Object sender, EventArgs e)
        {
            TemplateCreatorForm dialog = new TemplateCreatorForm();
            dialog.ShowDialog();
            if(dialog.SaveTemplate())
            {
                LabelLayoutTemplate layout = dialog.GetTemplate();
                // The file name is built from layout.Name, so a template with an existing name
                // overwrites that file and takes its place in the list.
                xmlSerializer.SerializeLabelLayoutTemplate("C:\\Router-SELTEVIA\\LabelTemplates\\Layouts\\" + layout.Name + ".xml", layout);
                // The names are compared ignoring case, matching how file names collide on a
                // case-insensitive file system, so "A4" and "a4" end up as one entry.
                LabelLayoutTemplate existing = layoutList.FirstOrDefault(l => string.Equals(l.Name, layout.Name, StringComparison.OrdinalIgnoreCase));
                if (existing != null)
                    layoutList[layoutList.IndexOf(existing)] = layout;
                else
                    layoutList.Add(layout);
            }

            UpdatePreview();
        }

        private void EditButton_Click(Object sender, EventArgs e)
        {
            if (layoutGridView.SelectedRows.Count != 1)
            {
                MessageBox.Show("Please select 1 template to edit at a time.");
                return;
            }

            LabelLayoutTemplate currLayout = layoutList[layoutGridView.SelectedRows[0].Index];
            // The old name is kept because the dialog may return a template under a different
            // name, whose file then takes the place of the old one.
            string oldName = currLayout.Name;

            TemplateCreatorForm dialog = new TemplateCreatorForm(ref currLayout);
            dialog.ShowDialog();
            
            if(dialog.SaveTemplate())
            {
                LabelLayoutTemplate layout = dialog.GetTemplate();
                layoutList[layoutGridView.SelectedRows[0].Index] = layout;
                xmlSerializer.SerializeLabelLayoutTemplate("C:\\Router-SELTEVIA\\LabelTemplates\\Layouts\\" + layout.Name + ".xml", layout);
                // The old file is deleted only after the new one is written, and only if the names
                // differ ignoring case. This way a rename that changes only letter case does not
                // delete the file that was just written.
                if (!string.Equals(oldName, layout.Name, StringComparison.OrdinalIgnoreCase))
                    File.Delete("C:\\Router-SELTEVIA\\LabelTemplates\\Layouts\\" + oldName + ".xml");
                // If the new name matches another template, that template's file has just been
                // overwritten, so its entry is dropped to keep one row per file.
                LabelLayoutTemplate overwritten = layoutList.FirstOrDefault(l => l != layout && string.Equals(l.Name, layout.Name, StringComparison.OrdinalIgnoreCase));
                if (overwritten != null)
                    layoutList.Remove(overwritten);
            }

            UpdatePreview();

            layoutGridView.Refresh();
            layoutGridView.Update();
        }

        /// <summary>
        /// Both Save and Close only close the form, because New, Edit and Delete have already
        /// written their changes to disk.
        /// </summary>
        private void SaveButton_Click(Object sender, EventArgs e)
        {
            this.Close();
        }

        private void CloseButton_Click(Object sender, EventArgs e)
        {
            this.Close();
        }

        private void DeleteButton_Click(Object sender, EventArgs e)
        {
            if(layoutGridView.SelectedRows.Count != 1)
            {
                MessageBox.Show("Please select 1 template to edit at a time.");
                return;
            }

            LabelLayoutTemplate layout = layoutList[layoutGridView.SelectedRows[0].Index];
            // The file is located by the template's name, so a list entry and its file stay paired
            // only while that name matches the file name.
            File.Delete("C:\\Router-SELTEVIA\\LabelTemplates\\Layouts\\" + layout.Name + ".xml");
            layoutList.RemoveAt(layoutGridView.SelectedRows[0].Index);
        }

        private void LayoutSelectionChanged(Object sender, EventArgs e)
        {
            UpdatePreview();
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
        /// Full-row selection lets SelectedRows report whole rows for UpdatePreview, and the shape,
        /// orientation and rounding columns are bound but hidden.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new Container();
            this.groupBox1 = new GroupBox();
            this.DeleteButton = new Button();
            this.EditButton = new Button();
            this.newButton = new Button();
            this.layoutGridView = new DataGridView();
            this.labelLayoutTemplateBindingSource = new BindingSource(this.components);
            this.SaveButton = new Button();
            this.CloseButton = new Button();
            this.groupBox2 = new GroupBox();
            this.templatePreview1 = new templatePreview();
            this.panelShapeDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.orientationDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.nameDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.panelShapeRoundingDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.numPanelsVerticalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.numPanelsHorizontalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.pageSizeHorizontalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.pageSizeVerticalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.pageMarginVerticalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.pageMarginHorizontalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.panelSizeVerticalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.panelSizeHorizontalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.panelMarginVerticalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.panelMarginHorizontalDataGridViewTextBoxColumn = new DataGridViewTextBoxColumn();
            this.groupBox1.SuspendLayout();
            ((ISupportInitialize)(this.layoutGridView)).BeginInit();
            ((ISupportInitialize)(this.labelLayoutTemplateBindingSource)).BeginInit();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.DeleteButton);
            this.groupBox1.Controls.Add(this.EditButton);
            this.groupBox1.Controls.Add(this.newButton);
            this.groupBox1.Controls.Add(this.layoutGridView);
            this.groupBox1.Location = new Point(12, 12);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new Size(426, 334);
            this.groupBox1.TabIndex = 0;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Template Selection:";
            // 
            // DeleteButton
            // 
            this.DeleteButton.Location = new Point(334, 302);
            this.DeleteButton.Name = "DeleteButton";
            this.DeleteButton.Size = new Size(75, 23);
            this.DeleteButton.TabIndex = 7;
            this.DeleteButton.Text = "Delete";
            this.DeleteButton.UseVisualStyleBackColor = true;
            this.DeleteButton.Click += new EventHandler(this.DeleteButton_Click);
            // 
            // EditButton
            // 
            this.EditButton.Location = new Point(253, 302);
            this.EditButton.Name = "EditButton";
            this.EditButton.Size = new Size(75, 23);
            this.EditButton.TabIndex = 6;
            this.EditButton.Text = "Edit";
            this.EditButton.UseVisualStyleBackColor = true;
            this.EditButton.Click += new EventHandler(this.EditButton_Click);
            // 
            // newButton
            // 
            this.newButton.Location = new Point(172, 302);
            this.newButton.Name = "newButton";
            this.newButton.Size = new Size(75, 23);
            this.newButton.TabIndex = 1;
            this.newButton.Text = "New";
            this.newButton.UseVisualStyleBackColor = true;
            this.newButton.Click += new EventHandler(this.newButton_Click);
            // 
            // layoutGridView
            // 
            this.layoutGridView.AllowUserToAddRows = false;
            this.layoutGridView.AutoGenerateColumns = false;
            this.layoutGridView.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.layoutGridView.Columns.AddRange(new DataGridViewColumn[] {
            this.panelShapeDataGridViewTextBoxColumn,
            this.orientationDataGridViewTextBoxColumn,
            this.nameDataGridViewTextBoxColumn,
            this.panelShapeRoundingDataGridViewTextBoxColumn,
            this.numPanelsVerticalDataGridViewTextBoxColumn,
            this.numPanelsHorizontalDataGridViewTextBoxColumn,
            this.pageSizeHorizontalDataGridViewTextBoxColumn,
            this.pageSizeVerticalDataGridViewTextBoxColumn,
            this.pageMarginVerticalDataGridViewTextBoxColumn,
            this.pageMarginHorizontalDataGridViewTextBoxColumn,
            this.panelSizeVerticalDataGridViewTextBoxColumn,
            this.panelSizeHorizontalDataGridViewTextBoxColumn,
            this.panelMarginVerticalDataGridViewTextBoxColumn,
            this.panelMarginHorizontalDataGridViewTextBoxColumn});
            this.layoutGridView.DataSource = this.labelLayoutTemplateBindingSource;
            this.layoutGridView.Location = new Point(7, 19);
            this.layoutGridView.Name = "layoutGridView";
            this.layoutGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.layoutGridView.Size = new Size(402, 277);
            this.layoutGridView.TabIndex = 5;
            this.layoutGridView.SelectionChanged += new EventHandler(this.LayoutSelectionChanged);
            // 
            // labelLayoutTemplateBindingSource
            // 
            this.labelLayoutTemplateBindingSource.DataSource = typeof(LabelLayoutTemplate);
            // 
            // SaveButton
            // 
            this.SaveButton.Location = new Point(487, 352);
            this.SaveButton.Name = "SaveButton";
            this.SaveButton.Size = new Size(75, 23);
            this.SaveButton.TabIndex = 1;
            this.SaveButton.Text = "Save";
            this.SaveButton.UseVisualStyleBackColor = true;
            this.SaveButton.Click += new EventHandler(this.SaveButton_Click);
            // 
            // CloseButton
            // 
            this.CloseButton.Location = new Point(568, 352);
            this.CloseButton.Name = "CloseButton";
            this.CloseButton.Size = new Size(75, 23);
            this.CloseButton.TabIndex = 2;
            this.CloseButton.Text = "Close";
            this.CloseButton.UseVisualStyleBackColor = true;
            this.CloseButton.Click += new EventHandler(this.CloseButton_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.templatePreview1);
            this.groupBox2.Location = new Point(455, 12);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new Size(219, 334);
            this.groupBox2.TabIndex = 3;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "Template Preview:";
            // 
            // templatePreview1
            // 
            this.templatePreview1.Dock = DockStyle.Fill;
            this.templatePreview1.Location = new Point(3, 16);
            this.templatePreview1.Name = "templatePreview1";
            this.templatePreview1.Size = new Size(213, 315);
            this.templatePreview1.TabIndex = 0;
            // 
            // panelShapeDataGridViewTextBoxColumn
            // 
            this.panelShapeDataGridViewTextBoxColumn.DataPropertyName = "PanelShape";
            this.panelShapeDataGridViewTextBoxColumn.HeaderText = "PanelShape";
            this.panelShapeDataGridViewTextBoxColumn.Name = "panelShapeDataGridViewTextBoxColumn";
            this.panelShapeDataGridViewTextBoxColumn.Visible = false;
            // 
            // orientationDataGridViewTextBoxColumn
            // 
            this.orientationDataGridViewTextBoxColumn.DataPropertyName = "Orientation";
            this.orientationDataGridViewTextBoxColumn.HeaderText = "Orientation";
            this.orientationDataGridViewTextBoxColumn.Name = "orientationDataGridViewTextBoxColumn";
            this.orientationDataGridViewTextBoxColumn.Visible = false;
            // 
            // nameDataGridViewTextBoxColumn
            // 
            this.nameDataGridViewTextBoxColumn.DataPropertyName = "Name";
            this.nameDataGridViewTextBoxColumn.HeaderText = "Name";
            this.nameDataGridViewTextBoxColumn.Name = "nameDataGridViewTextBoxColumn";
            // 
            // panelShapeRoundingDataGridViewTextBoxColumn
            // 
            this.panelShapeRoundingDataGridViewTextBoxColumn.DataPropertyName = "PanelShapeRounding";
            this.panelShapeRoundingDataGridViewTextBoxColumn.HeaderText = "PanelShapeRounding";
            this.panelShapeRoundingDataGridViewTextBoxColumn.Name = "panelShapeRoundingDataGridViewTextBoxColumn";
            this.panelShapeRoundingDataGridViewTextBoxColumn.Visible = false;
            // 
            // numPanelsVerticalDataGridViewTextBoxColumn
            // 
            this.numPanelsVerticalDataGridViewTextBoxColumn.DataPropertyName = "NumPanelsVertical";
            this.numPanelsVerticalDataGridViewTextBoxColumn.HeaderText = "Rows";
            this.numPanelsVerticalDataGridViewTextBoxColumn.Name = "numPanelsVerticalDataGridViewTextBoxColumn";
            this.numPanelsVerticalDataGridViewTextBoxColumn.Width = 50;
            // 
            // numPanelsHorizontalDataGridViewTextBoxColumn
            // 
            this.numPanelsHorizontalDataGridViewTextBoxColumn.DataPropertyName = "NumPanelsHorizontal";
            this.numPanelsHorizontalDataGridViewTextBoxColumn.HeaderText = "Columns";
            this.numPanelsHorizontalDataGridViewTextBoxColumn.Name = "numPanelsHorizontalDataGridViewTextBoxColumn";
            this.numPanelsHorizontalDataGridViewTextBoxColumn.Width = 50;
            // 
            // pageSizeHorizontalDataGridViewTextBoxColumn
            // 
            this.pageSizeHorizontalDataGridViewTextBoxColumn.DataPropertyName = "PageSizeHorizontal";
            this.pageSizeHorizontalDataGridViewTextBoxColumn.HeaderText = "Page Width";
            this.pageSizeHorizontalDataGridViewTextBoxColumn.Name = "pageSizeHorizontalDataGridViewTextBoxColumn";
            this.pageSizeHorizontalDataGridViewTextBoxColumn.Width = 50;
            // 
            // pageSizeVerticalDataGridViewTextBoxColumn
            // 
            this.pageSizeVerticalDataGridViewTextBoxColumn.DataPropertyName = "PageSizeVertical";
            this.pageSizeVerticalDataGridViewTextBoxColumn.HeaderText = "Page Height";
            this.pageSizeVerticalDataGridViewTextBoxColumn.Name = "pageSizeVerticalDataGridViewTextBoxColumn";
            this.pageSizeVerticalDataGridViewTextBoxColumn.Width = 50;
            // 
            // pageMarginVerticalDataGridViewTextBoxColumn
            // 
            this.pageMarginVerticalDataGridViewTextBoxColumn.DataPropertyName = "PageMarginVertical";
            this.pageMarginVerticalDataGridViewTextBoxColumn.HeaderText = "Page Margin Vertical";
            this.pageMarginVerticalDataGridViewTextBoxColumn.Name = "pageMarginVerticalDataGridViewTextBoxColumn";
            this.pageMarginVerticalDataGridViewTextBoxColumn.Width = 50;
            // 
            // pageMarginHorizontalDataGridViewTextBoxColumn
            // 
            this.pageMarginHorizontalDataGridViewTextBoxColumn.DataPropertyName = "PageMarginHorizontal";
            this.pageMarginHorizontalDataGridViewTextBoxColumn.HeaderText = "Page Margin Horizontal";
            this.pageMarginHorizontalDataGridViewTextBoxColumn.Name = "pageMarginHorizontalDataGridViewTextBoxColumn";
            this.pageMarginHorizontalDataGridViewTextBoxColumn.Width = 50;
            // 
            // panelSizeVerticalDataGridViewTextBoxColumn
            // 
            this.panelSizeVerticalDataGridViewTextBoxColumn.DataPropertyName = "PanelSizeVertical";
            this.panelSizeVerticalDataGridViewTextBoxColumn.HeaderText = "Panel Height";
            this.panelSizeVerticalDataGridViewTextBoxColumn.Name = "panelSizeVerticalDataGridViewTextBoxColumn";
            this.panelSizeVerticalDataGridViewTextBoxColumn.Width = 50;
            // 
            // panelSizeHorizontalDataGridViewTextBoxColumn
            // 
            this.panelSizeHorizontalDataGridViewTextBoxColumn.DataPropertyName = "PanelSizeHorizontal";
            this.panelSizeHorizontalDataGridViewTextBoxColumn.HeaderText = "Panel Width";
            this.panelSizeHorizontalDataGridViewTextBoxColumn.Name = "panelSizeHorizontalDataGridViewTextBoxColumn";
            this.panelSizeHorizontalDataGridViewTextBoxColumn.Width = 50;
            // 
            // panelMarginVerticalDataGridViewTextBoxColumn
            // 
            this.panelMarginVerticalDataGridViewTextBoxColumn.DataPropertyName = "PanelMarginVertical";
            this.panelMarginVerticalDataGridViewTextBoxColumn.HeaderText = "Panel Margin Height";
            this.panelMarginVerticalDataGridViewTextBoxColumn.Name = "panelMarginVerticalDataGridViewTextBoxColumn";
            this.panelMarginVerticalDataGridViewTextBoxColumn.Width = 50;
            // 
            // panelMarginHorizontalDataGridViewTextBoxColumn
            // 
            this.panelMarginHorizontalDataGridViewTextBoxColumn.DataPropertyName = "PanelMarginHorizontal";
            this.panelMarginHorizontalDataGridViewTextBoxColumn.HeaderText = "Panel Margin Width";
            this.panelMarginHorizontalDataGridViewTextBoxColumn.Name = "panelMarginHorizontalDataGridViewTextBoxColumn";
            this.panelMarginHorizontalDataGridViewTextBoxColumn.Width = 50;
            // 
            // TemplateDesigner
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(686, 383);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.CloseButton);
            this.Controls.Add(this.SaveButton);
            this.Controls.Add(this.groupBox1);
            this.Name = "TemplateDesigner";
            this.Text = "Label Layout Template Form";
            this.Load += new EventHandler(this.TemplateDesigner_Load);
            this.groupBox1.ResumeLayout(false);
            ((ISupportInitialize)(this.layoutGridView)).EndInit();
            ((ISupportInitialize)(this.labelLayoutTemplateBindingSource)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.ResumeLayout(false);
        }
    }
}
