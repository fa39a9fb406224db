// Stand-in for Infragistics.Win and Infragistics.Win.UltraWinGrid (the UltraWinGrid control of Infragistics'
// commercial Windows Forms suite). It is not served on NuGet and can't be had here, so this file holds only the
// types and members that DVS calls (FrmSummaryForEvaluator and its GVEvaluatedDetails grid).
// The grid shows its bound DataTable plainly: one read-only DataGridView per band, the first for the table,
// then one for each child relation (and their child relations), each showing the child rows of the current
// row in the band above it. The layout, override, header and appearance objects only hold the values given to
// them; a column's Hidden and Width reach the display.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public enum Alpha { Default, UseAlphaLevel }
    // 0 is "not set" in the enums below.
    public enum DefaultableBoolean { True = 1, False }
    public enum GradientAlignment { Element = 1 }
    public enum GradientStyle { Vertical = 1, Horizontal }
    public enum HAlign { Left = 1 }
    public enum HeaderStyle { WindowsXPCommand = 1 }
    public enum TextTrimming { EllipsisCharacter = 1 }
    public enum UIElementBorderStyle { Solid = 1, Dotted }

    public class Appearance
    {
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public Color BackColorDisabled { get; set; }
        public Color BorderColor { get; set; }
        public Color ForeColor { get; set; }
        public Alpha BackColorAlpha { get; set; }
        public Alpha ThemedElementAlpha { get; set; }
        public GradientAlignment BackGradientAlignment { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public FontData FontData { get; } = new FontData();
        public TextTrimming TextTrimming { get; set; }
        public HAlign TextHAlign { get; set; }
    }

    public class FontData
    {
        public string BoldAsString { get; set; }
        public DefaultableBoolean Bold { get; set; }
        public string Name { get; set; }
    }
}

namespace Infragistics.Win.UltraWinGrid
{
    public enum Activation { Disabled = 1 }
    public enum AutoFitStyle { ResizeAllColumns = 1 }
    public enum CellClickAction { CellSelect = 1, EditAndSelectText }
    public enum CellDisplayStyle { FormattedText = 1 }
    public enum ColumnAutoSizeMode { None = 1 }
    public enum ExcludeFromColumnChooser { True = 1 }
    public enum FilterOperandStyle { DropDownList = 1 }
    public enum HeaderClickAction { SortMulti = 1 }
    public enum ScrollBounds { ScrollToFill = 1 }
    public enum ScrollStyle { Immediate = 1 }
    public enum ShowBandLabels { None = 1 }
    public enum SortIndicator { Ascending = 1, Descending }
    public enum ViewStyle { MultiBand = 1 }
    public enum ViewStyleBand { OutlookGroupBy = 1 }

    public class UltraGrid : Control, ISupportInitialize
    {
        private object dataSource;

        public UltraGridLayout DisplayLayout { get; } = new UltraGridLayout();
        public bool FlatMode { get; set; }
        public bool SupportThemes { get; set; }

        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; DataBind(); }
        }

        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>Builds the bands again from the data source: the DataTable, then its child relations.</summary>
        public void DataBind()
        {
            while (Controls.Count > 0)
            {
                Control old = Controls[0];
                Controls.RemoveAt(0);
                old.Dispose();
            }
            // Bands the designer added through BandsSerializer are dropped here and rebuilt from
            // the table. Their columns' Hidden and Width then take effect only if set again after
            // binding, unlike Infragistics, which keeps a designed layout when the grid is bound.
            DisplayLayout.Bands.Clear();
            // Only a DataTable yields bands here. Any other source, a DataSet included, leaves the
            // grid empty, whereas Infragistics' UltraGrid also binds a DataSet.
            var table = dataSource as DataTable;
            if (table != null) AddBand(table, -1, new BindingSource(table, null));
            PerformLayout();
        }

        private void AddBand(DataTable table, int parentIndex, BindingSource rows)
        {
            var band = new UltraGridBand(table.TableName, parentIndex);
            var view = new DataGridView
            {
                AutoGenerateColumns = false, ReadOnly = true, AllowUserToAddRows = false,
                AllowUserToDeleteRows = false, RowHeadersVisible = false
            };
            foreach (DataColumn column in table.Columns)
            {
                var shown = new DataGridViewTextBoxColumn
                {
                    Name = column.ColumnName, HeaderText = column.ColumnName, DataPropertyName = column.ColumnName
                };
                view.Columns.Add(shown);
                band.Columns.Add(new UltraGridColumn(column.ColumnName) { View = shown });
            }
            view.DataSource = rows;
            DisplayLayout.Bands.Add(band);
            Controls.Add(view);
            int index = DisplayLayout.Bands.Count - 1;
            foreach (DataRelation relation in table.ChildRelations)
            {
                var childRows = new BindingSource();
                EventHandler follow = (s, e) =>
                {
                    var row = rows.Current as DataRowView;
                    childRows.DataSource = row == null ? null : row.CreateChildView(relation);
                };
                rows.CurrentChanged += follow;
                follow(null, EventArgs.Empty);
                AddBand(relation.ChildTable, index, childRows);
            }
        }

        /// <summary>Stacks the bands' views from top to bottom, each an equal share of the height.</summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int n = Controls.Count, h = n == 0 ? 0 : ClientSize.Height / n;
            for (int i = 0; i < n; i++)
                Controls[i].SetBounds(0, i * h, ClientSize.Width, i == n - 1 ? ClientSize.Height - i * h : h);
        }
    }

    public class UltraGridLayout
    {
        public AddNewBox AddNewBox { get; } = new AddNewBox();
        public GroupByBox GroupByBox { get; } = new GroupByBox();
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public BandsCollection Bands { get; } = new BandsCollection();
        /// <summary>The designer's bands; they stand in <see cref="Bands"/> until the grid is bound.</summary>
        public BandsCollection BandsSerializer { get { return Bands; } }
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance CaptionAppearance { get; set; } = new Appearance();
        public AutoFitStyle AutoFitStyle { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public DefaultableBoolean CaptionVisible { get; set; }
        public DefaultableBoolean ColumnChooserEnabled { get; set; }
        public int InterBandSpacing { get; set; }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public Color RowConnectorColor { get; set; }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public ViewStyleBand ViewStyleBand { get; set; }
        public ViewStyle ViewStyle { get; set; }
    }

    public class AddNewBox
    {
        public Color ButtonConnectorColor { get; set; }
    }

    public class GroupByBox
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public Appearance BandLabelAppearance { get; set; } = new Appearance();
        public Appearance PromptAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BandLabelBorderStyle { get; set; }
        public UIElementBorderStyle BorderStyle { get; set; }
        public Color ButtonConnectorColor { get; set; }
        public bool Hidden { get; set; }
        public ShowBandLabels ShowBandLabels { get; set; }
    }

    public class UltraGridOverride
    {
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowUpdate { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public ColumnAutoSizeMode ColumnAutoSizeMode { get; set; }
        public FilterOperandStyle FilterOperandStyle { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public HeaderStyle HeaderStyle { get; set; }
        public Appearance ActiveCellAppearance { get; set; } = new Appearance();
        public Appearance ActiveRowAppearance { get; set; } = new Appearance();
        public Appearance CardAreaAppearance { get; set; } = new Appearance();
        public Appearance CellAppearance { get; set; } = new Appearance();
        public Appearance FixedHeaderAppearance { get; set; } = new Appearance();
        public Appearance GroupByRowAppearance { get; set; } = new Appearance();
        public Appearance HeaderAppearance { get; set; } = new Appearance();
        public Appearance RowAppearance { get; set; } = new Appearance();
        public Appearance RowSelectorHeaderAppearance { get; set; } = new Appearance();
        public Appearance TemplateAddRowAppearance { get; set; } = new Appearance();
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public int CellPadding { get; set; }
    }

    public class BandsCollection : IEnumerable<UltraGridBand>
    {
        private readonly List<UltraGridBand> bands = new List<UltraGridBand>();

        public int Count { get { return bands.Count; } }
        public UltraGridBand this[int index] { get { return bands[index]; } }
        public void Add(UltraGridBand band) { bands.Add(band); }
        internal void Clear() { bands.Clear(); }
        public IEnumerator<UltraGridBand> GetEnumerator() { return bands.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>
    /// The key and parent index given to the constructor are discarded, so a band has no Key. In
    /// Infragistics, a band's Key names it.
    /// </summary>
    public class UltraGridBand
    {
        /// <param name="parentIndex">the index of the parent band, -1 for the first band</param>
        public UltraGridBand(string key, int parentIndex) { }

        public ColumnsCollection Columns { get; } = new ColumnsCollection();
        public ExcludeFromColumnChooser ExcludeFromColumnChooser { get; set; }
        public BandHeader Header { get; } = new BandHeader();
        public UltraGridOverride Override { get; } = new UltraGridOverride();
        public bool UseRowLayout { get; set; }
    }

    public class BandHeader
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public bool Enabled { get; set; } = true;
    }

    public class ColumnsCollection : IEnumerable<UltraGridColumn>
    {
        private readonly List<UltraGridColumn> columns = new List<UltraGridColumn>();

        public UltraGridColumn this[int index] { get { return columns[index]; } }
        public void AddRange(object[] items) { foreach (UltraGridColumn column in items) Add(column); }
        internal void Add(UltraGridColumn column) { columns.Add(column); }
        public IEnumerator<UltraGridColumn> GetEnumerator() { return columns.GetEnumerator(); }
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }

    /// <summary>
    /// The key is discarded here as well, and ColumnsCollection is indexed only by position.
    /// Infragistics' columns collection can also be indexed by key.
    /// </summary>
    public class UltraGridColumn
    {
        private DataGridViewColumn view;
        private bool hidden;
        private int width;

        public UltraGridColumn(string key) { }

        /// <param name="valueList">a value list for the cells' drop-down; DVS gives none</param>
        public UltraGridColumn(string key, int index, object valueList, int sortIndex, SortIndicator sortIndicator,
            bool hidden) : this(key)
        {
            // Of the six arguments only hidden is kept. Index, sort index and sort indicator
            // change neither column order nor sorting here.
            this.hidden = hidden;
        }

        /// <summary>The DataGridView column that shows this column once the grid is bound.</summary>
        internal DataGridViewColumn View
        {
            set { view = value; Hidden = hidden; Width = width; }
        }

        public bool Hidden
        {
            get { return hidden; }
            set { hidden = value; if (view != null) view.Visible = !value; }
        }

        public int Width
        {
            get { return width; }
            set { width = value; if (view != null && value > 0) view.Width = value; }
        }

        public bool AutoEdit { get; set; }
        public Activation CellActivation { get; set; }
        public string ColumnChooserCaption { get; set; }
        public object DefaultCellValue { get; set; }
        public ColumnHeader Header { get; } = new ColumnHeader();
        public RowLayoutColumnInfo RowLayoutColumnInfo { get; } = new RowLayoutColumnInfo();
        public CellClickAction CellClickAction { get; set; }
        public CellDisplayStyle CellDisplayStyle { get; set; }
        public DefaultableBoolean CellMultiLine { get; set; }
        public Appearance CellAppearance { get; set; } = new Appearance();
    }

    public class ColumnHeader
    {
        public Appearance Appearance { get; set; } = new Appearance();
        public int VisiblePosition { get; set; }
    }

    public class RowLayoutColumnInfo
    {
        public float WeightX { get; set; }
        public float WeightY { get; set; }
    }
}
