// Stand-in for the Infragistics grid (UltraGrid, a DataGridView) and data source (UltraDataSource, a bindable table):
// the layout's band 0 is the grid's columns (caption, hidden, width, position), rows and cells read and write the
// grid's cells, the designer's serialized band settings are applied to the columns as they are bound, and the
// layout's appearances and options set the matching DataGridView styles.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public enum CellClickAction { Default, Edit, RowSelect, CellSelect, EditAndSelectText }
    public enum HeaderClickAction { Default, Select, SortSingle, SortMulti }
    public enum ScrollStyle { Default, Deferred, Immediate }
    public enum ScrollBounds { ScrollToLastItem, ScrollToFill }
    public enum SortIndicator { None, Ascending, Descending, Disabled }

    public class ColumnHeader
    {
        private readonly UltraGridColumn col;
        private string caption;
        private int position;
        internal ColumnHeader(UltraGridColumn col) { this.col = col; }
        public string Caption
        {
            get { return col.Bound != null ? col.Bound.HeaderText : caption ?? col.Key; }
            set { if (col.Bound != null) col.Bound.HeaderText = value; else caption = value; }
        }
        public int VisiblePosition
        {
            get { return col.Bound != null ? col.Bound.DisplayIndex : position; }
            set { if (col.Bound != null) col.Bound.DisplayIndex = value; else position = value; }
        }
        internal string SetCaption { get { return caption; } }
    }

    /// <summary>A column of a band: on its own (designer layout) it holds its settings; bound, it is the grid's column.</summary>
    public class UltraGridColumn
    {
        internal readonly DataGridViewColumn Bound;
        private bool hidden;
        private int width = 100, index = -1;

        public UltraGridColumn(string key) { Key = key; Header = new ColumnHeader(this); }
        public UltraGridColumn(string key, int parentColumnIndex, object valueList, int sortedIndex, SortIndicator sortIndicator, bool hidden)
            : this(key) { this.hidden = hidden; SortIndicator = sortIndicator; }
        internal UltraGridColumn(DataGridViewColumn bound) : this(bound.DataPropertyName.Length > 0 ? bound.DataPropertyName : bound.Name) { Bound = bound; }

        public string Key { get; private set; }
        public ColumnHeader Header { get; private set; }
        /// <summary>
        /// SortIndicator, AutoCompleteMode and ValueList are only stored here. In Infragistics a
        /// ValueList gives the cells a drop-down list and SortIndicator sorts the column.
        /// </summary>
        public SortIndicator SortIndicator { get; set; }
        public AutoCompleteMode AutoCompleteMode { get; set; }
        public bool Hidden
        {
            get { return Bound != null ? !Bound.Visible : hidden; }
            set { if (Bound != null) Bound.Visible = !value; else hidden = value; }
        }
        public int Width
        {
            get { return Bound != null ? Bound.Width : width; }
            set { if (Bound != null) Bound.Width = value; else width = value; }
        }
        public int Index { get { return Bound != null ? Bound.Index : index; } internal set { index = value; } }
        public object ValueList { get; set; }
    }
    public class CellEventArgs : EventArgs { public CellEventArgs(UltraGridCell cell) { Cell = cell; } public UltraGridCell Cell { get; private set; } }
    public delegate void CellEventHandler(object sender, CellEventArgs e);

    public class ColumnEnumerator : IEnumerator
    {
        private readonly IList<UltraGridColumn> cols;
        private int i = -1;
        internal ColumnEnumerator(IList<UltraGridColumn> cols) { this.cols = cols; }
        public UltraGridColumn Current { get { return cols[i]; } }
        object IEnumerator.Current { get { return Current; } }
        public bool MoveNext() { return ++i < cols.Count; }
        public void Reset() { i = -1; }
    }

    public class ColumnsCollection : IEnumerable
    {
        private readonly UltraGrid grid;
        private readonly List<UltraGridColumn> own = new List<UltraGridColumn>();
        internal ColumnsCollection(UltraGrid grid) { this.grid = grid; }

        /// <summary>
        /// Each lookup on a grid's collection wraps its column in a new UltraGridColumn, so two
        /// lookups give different objects, unlike Infragistics, which keeps one object per column.
        /// Settings still reach the grid column.
        /// </summary>
        private IList<UltraGridColumn> List
        {
            get { return grid == null ? (IList<UltraGridColumn>)own : grid.Columns.Cast<DataGridViewColumn>().Select(c => new UltraGridColumn(c)).ToList(); }
        }
        public int Count { get { return grid == null ? own.Count : grid.Columns.Count; } }
        public UltraGridColumn this[int index] { get { return grid == null ? own[index] : new UltraGridColumn(grid.Columns[index]); } }
        public UltraGridColumn this[string key] { get { return List.First(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); } }
        public bool Exists(string key) { return List.Any(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); }
        public ColumnEnumerator GetEnumerator() { return new ColumnEnumerator(List); }
        IEnumerator IEnumerable.GetEnumerator() { return GetEnumerator(); }

        public void AddRange(object[] columns)
        {
            foreach (UltraGridColumn c in columns) { c.Index = own.Count; own.Add(c); }
        }
    }

    public class UltraGridBand
    {
        public UltraGridBand(string key, int parentColumnIndex) { Key = key; Columns = new ColumnsCollection(null); }
        internal UltraGridBand(UltraGrid grid) { Key = "Band 0"; Columns = new ColumnsCollection(grid); }
        public string Key { get; private set; }
        public ColumnsCollection Columns { get; private set; }
    }

    public class BandsCollection
    {
        private readonly UltraGrid grid;
        internal BandsCollection(UltraGrid grid) { this.grid = grid; }
        public UltraGridBand this[int index]
        {
            // Only band 0 exists here, rebuilt over the grid's columns on each call. The
            // Infragistics grid holds one band per level of a hierarchical data source.
            get { if (index != 0) throw new ArgumentOutOfRangeException("index", "The grid shows one band."); return new UltraGridBand(grid); }
        }
        public int Count { get { return 1; } }
    }

    public class BandsSerializer
    {
        internal readonly List<UltraGridBand> Bands = new List<UltraGridBand>();
        public void Add(UltraGridBand band) { Bands.Add(band); }
    }

    public class GroupByBox
    {
        public Appearance Appearance { get; set; }
        public Appearance BandLabelAppearance { get; set; }
        public Appearance PromptAppearance { get; set; }
        /// <summary>
        /// The Infragistics grid shows its group-by box unless Hidden is set. This stub never draws
        /// one, and these appearances and the border style are only stored.
        /// </summary>
        public UIElementBorderStyle BorderStyle { get; set; }
        /// <summary>The grid has no group-by box, so it is always hidden.</summary>
        public bool Hidden { get; set; } = true;
    }

    public class UltraGridOverride
    {
        private readonly UltraGrid g;
        private Appearance activeRow, cell, row, header;
        private CellClickAction cellClick;
        private HeaderClickAction headerClick;
        private DefaultableBoolean rowSelectors;
        private UIElementBorderStyle cellBorder;
        private int padding;
        internal UltraGridOverride(UltraGrid g) { this.g = g; }

        /// <summary>
        /// These appearances, BorderStyleRow and HeaderStyle are only stored here, while
        /// Infragistics draws the active cell, card area, group-by rows, add-row template, row
        /// borders and headers with them.
        /// </summary>
        public Appearance ActiveCellAppearance { get; set; }
        public Appearance CardAreaAppearance { get; set; }
        public Appearance GroupByRowAppearance { get; set; }
        public Appearance TemplateAddRowAppearance { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public HeaderStyle HeaderStyle { get; set; }

        public Appearance ActiveRowAppearance
        {
            get { return activeRow; }
            set
            {
                activeRow = value;
                if (value == null) return;
                if (!value.BackColor.IsEmpty) g.DefaultCellStyle.SelectionBackColor = value.BackColor;
                if (!value.ForeColor.IsEmpty) g.DefaultCellStyle.SelectionForeColor = value.ForeColor;
            }
        }
        public Appearance CellAppearance { get { return cell; } set { cell = value; Colours(g.DefaultCellStyle, value); } }
        public Appearance RowAppearance { get { return row; } set { row = value; Colours(g.RowsDefaultCellStyle, value); } }
        public Appearance HeaderAppearance
        {
            get { return header; }
            set
            {
                header = value;
                if (value == null) return;
                // Only the header's horizontal alignment is used here. Its colours and vertical
                // alignment are dropped, while Infragistics applies them to the column headers.
                string h = value.TextHAlignAsString;
                if (h == "Left") g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft;
                if (h == "Center") g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
                if (h == "Right") g.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            }
        }
        /// <summary>
        /// DataGridView has no dashed or dotted cell borders, so here Dashed and Dotted draw as
        /// solid single lines, unlike Infragistics.
        /// </summary>
        public UIElementBorderStyle BorderStyleCell
        {
            get { return cellBorder; }
            set { cellBorder = value; g.CellBorderStyle = value == UIElementBorderStyle.None ? DataGridViewCellBorderStyle.None : DataGridViewCellBorderStyle.Single; }
        }
        public CellClickAction CellClickAction
        {
            get { return cellClick; }
            set
            {
                cellClick = value;
                g.SelectionMode = value == CellClickAction.RowSelect ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect;
                g.EditMode = value == CellClickAction.Edit || value == CellClickAction.EditAndSelectText ? DataGridViewEditMode.EditOnEnter : DataGridViewEditMode.EditOnKeystrokeOrF2;
            }
        }
        public int CellPadding { get { return padding; } set { padding = value; g.DefaultCellStyle.Padding = new Padding(value); } }
        public HeaderClickAction HeaderClickAction
        {
            get { return headerClick; }
            set { headerClick = value; g.Sortable = value == HeaderClickAction.SortSingle || value == HeaderClickAction.SortMulti; g.ApplySort(); }
        }
        public DefaultableBoolean RowSelectors
        {
            get { return rowSelectors; }
            set { rowSelectors = value; g.RowHeadersVisible = value != DefaultableBoolean.False; }
        }

        private static void Colours(DataGridViewCellStyle s, Appearance a)
        {
            if (a == null) return;
            if (!a.BackColor.IsEmpty) s.BackColor = a.BackColor;
            if (!a.ForeColor.IsEmpty) s.ForeColor = a.ForeColor;
        }
    }

    public class UltraGridLayout
    {
        private readonly UltraGrid g;
        private Appearance appearance;
        private UIElementBorderStyle border;
        internal UltraGridLayout(UltraGrid g)
        {
            this.g = g;
            Bands = new BandsCollection(g);
            Override = new UltraGridOverride(g);
        }

        public BandsCollection Bands { get; private set; }
        public BandsSerializer BandsSerializer { get; } = new BandsSerializer();
        public UltraGridOverride Override { get; private set; }
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        /// <summary>
        /// CaptionVisible, the scroll-region limits, ScrollBounds and ScrollStyle are only stored
        /// here. In Infragistics they show the caption and set how the grid splits and scrolls.
        /// </summary>
        public DefaultableBoolean CaptionVisible { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public Appearance Appearance
        {
            get { return appearance; }
            set { appearance = value; if (value != null && !value.BackColor.IsEmpty) g.BackgroundColor = value.BackColor; }
        }
        public UIElementBorderStyle BorderStyle
        {
            get { return border; }
            set { border = value; g.BorderStyle = value == UIElementBorderStyle.None ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
    }

    public class UltraGridCell
    {
        private readonly DataGridViewCell cell;
        internal UltraGridCell(DataGridViewCell cell) { this.cell = cell; }
        public UltraGridColumn Column { get { return new UltraGridColumn(cell.OwningColumn); } }
        public object Value { get { return cell.Value; } set { cell.Value = value; } }
    }

    public class CellsCollection
    {
        private readonly DataGridViewRow row;
        internal CellsCollection(DataGridViewRow row) { this.row = row; }
        public UltraGridCell this[int index] { get { return new UltraGridCell(row.Cells[index]); } }
        public UltraGridCell this[string key] { get { return new UltraGridCell(row.Cells[key]); } }
        public int Count { get { return row.Cells.Count; } }
    }

    public class UltraGridRow
    {
        private readonly DataGridViewRow row;
        internal UltraGridRow(DataGridViewRow row) { this.row = row; Cells = new CellsCollection(row); }
        public CellsCollection Cells { get; private set; }
        public int Index { get { return row.Index; } }
    }

    public class RowsCollection : IEnumerable
    {
        private readonly UltraGrid g;
        internal RowsCollection(UltraGrid g) { this.g = g; }
        private IEnumerable<DataGridViewRow> DataRows { get { return ((DataGridView)g).Rows.Cast<DataGridViewRow>().Where(r => !r.IsNewRow); } }
        public int Count { get { return DataRows.Count(); } }
        public UltraGridRow this[int index] { get { return new UltraGridRow(DataRows.ElementAt(index)); } }
        public UltraGridBand Band { get { return g.DisplayLayout.Bands[0]; } }
        public IEnumerator GetEnumerator() { return DataRows.Select(r => new UltraGridRow(r)).ToList().GetEnumerator(); }
    }

    public class UltraGrid : DataGridView
    {
        internal bool Sortable = true;

        public UltraGrid()
        {
            AllowUserToAddRows = false;
            BindingContext = new BindingContext();
            DisplayLayout = new UltraGridLayout(this);
            Rows = new RowsCollection(this);
        }

        public UltraGridLayout DisplayLayout { get; private set; }
        public new RowsCollection Rows { get; private set; }
        public event CellEventHandler AfterCellUpdate;
        protected override void OnCellValueChanged(DataGridViewCellEventArgs e) { base.OnCellValueChanged(e); if (e.RowIndex >= 0 && e.ColumnIndex >= 0) AfterCellUpdate?.Invoke(this, new CellEventArgs(new UltraGridCell(((DataGridView)this).Rows[e.RowIndex].Cells[e.ColumnIndex]))); }

        internal void ApplySort()
        {
            foreach (DataGridViewColumn c in Columns)
                c.SortMode = Sortable ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
        }

        /// <summary>A bound column takes the settings the designer's band holds for its key.</summary>
        protected override void OnColumnAdded(DataGridViewColumnEventArgs e)
        {
            base.OnColumnAdded(e);
            e.Column.SortMode = Sortable ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
            string key = e.Column.DataPropertyName.Length > 0 ? e.Column.DataPropertyName : e.Column.Name;
            // Only Hidden and the caption come from the designer's bands here. Widths, positions
            // and other column settings are not applied, unlike Infragistics, which applies the
            // whole serialized layout.
            foreach (UltraGridBand band in DisplayLayout.BandsSerializer.Bands)
            {
                if (!band.Columns.Exists(key)) continue;
                UltraGridColumn set = band.Columns[key];
                e.Column.Visible = !set.Hidden;
                if (set.Header.SetCaption != null) e.Column.HeaderText = set.Header.SetCaption;
            }
        }
    }
}

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumn
    {
        public UltraDataColumn(string key) { Key = key; }
        public string Key { get; private set; }
        public Type DataType { get; set; } = typeof(string);
    }

    public class UltraDataColumnsCollection : IEnumerable
    {
        private readonly UltraDataSource owner;
        internal readonly List<UltraDataColumn> List = new List<UltraDataColumn>();
        internal UltraDataColumnsCollection(UltraDataSource owner) { this.owner = owner; }
        public int Count { get { return List.Count; } }
        public UltraDataColumn this[int index] { get { return List[index]; } }
        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
        public void AddRange(object[] columns) { List.AddRange(columns.Cast<UltraDataColumn>()); owner.Rebuild(); }
        public UltraDataColumn Add(string key) { var c = new UltraDataColumn(key); List.Add(c); owner.Rebuild(); return c; }
    }

    /// <summary>
    /// SetCount only adds rows here and never removes any, while in Infragistics a smaller count
    /// drops the extra rows.
    /// </summary>
    public class UltraDataRowsCollection { private readonly UltraDataSource o; internal UltraDataRowsCollection(UltraDataSource o) { this.o = o; } public void SetCount(int n) { while (o.Table.Rows.Count < n) o.Table.Rows.Add(o.Table.NewRow()); } }
    public class UltraDataBand
    {
        internal UltraDataBand(UltraDataSource owner) { Columns = new UltraDataColumnsCollection(owner); }
        public UltraDataColumnsCollection Columns { get; private set; }
    }

    /// <summary>A data source defined by its columns; bound to a grid it is a table with those columns.</summary>
    public class UltraDataSource : Component, IListSource, ISupportInitialize
    {
        private DataTable table = new DataTable("Band 0");
        public UltraDataSource() { Band = new UltraDataBand(this); }
        public UltraDataSource(IContainer container) : this() { container?.Add(this); }

        public UltraDataBand Band { get; private set; }
        public UltraDataRowsCollection Rows { get { return new UltraDataRowsCollection(this); } }
        internal DataTable Table { get { return table; } }

        internal void Rebuild()
        {
            var t = new DataTable("Band 0");
            foreach (UltraDataColumn c in Band.Columns.List) t.Columns.Add(c.Key, c.DataType);
            foreach (DataRow r in table.Rows) t.Rows.Add(r.ItemArray.Take(t.Columns.Count).ToArray());
            table = t;
        }

        bool IListSource.ContainsListCollection { get { return false; } }
        IList IListSource.GetList() { return table.DefaultView; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
