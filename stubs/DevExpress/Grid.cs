// Stand-in for the DevExpress WinForms suite (XtraGrid), not the real library: a DataGridView bound to a DataView of the table.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { Ascending }
}

namespace DevExpress.XtraGrid
{
    public class GridLevelNode
    {
        public string RelationName { get; set; }
        public List<GridLevelNode> Nodes { get; } = new List<GridLevelNode>();
    }

    public class GridNavigator
    {
        public Padding Margin { get; set; }
    }

    public class GridControl : UserControl, ISupportInitialize
    {
        object source;
        internal readonly DataGridView Grid = new DataGridView
        {
            Dock = DockStyle.Fill, AutoGenerateColumns = false, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            AllowUserToResizeRows = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false,
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, BackgroundColor = SystemColors.Window
        };

        public GridControl() { Controls.Add(Grid); }
        public BaseView MainView { get; set; }
        public List<BaseView> ViewCollection { get; } = new List<BaseView>();
        public GridLevelNode LevelTree { get; } = new GridLevelNode();
        public GridNavigator EmbeddedNavigator { get; } = new GridNavigator();
        public object DataSource { get => source; set { source = value; ((GridView)MainView).Bind((DataTable)value); } }
        public void ForceInitialize() { }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn { public bool AllowEdit { get; set; } = true; }
    public class OptionsColumnFilter { public bool AllowFilter { get; set; } = true; }

    public class GridColumn
    {
        public string Name { get; set; }
        public string Caption { get; set; }
        public string FieldName { get; set; }
        public string ToolTip { get; set; }
        public bool Visible { get; set; }
        public int VisibleIndex { get; set; } = -1;
        public int Width { get; set; }
        public int MinWidth { get; set; }
        public int MaxWidth { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public GridView View { get; internal set; }
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; }
        public ColumnSortOrder SortOrder { get; }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Never }

    public class BaseView : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RowCellCustomDrawEventArgs : EventArgs
    {
        public RowCellCustomDrawEventArgs(int rowHandle, GridColumn column, Color backColor)
        {
            RowHandle = rowHandle; Column = column; Appearance.BackColor = backColor;
        }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public class GridOptionsView
    {
        public bool ShowGroupPanel { get; set; } = true;
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool ShowIndicator { get; set; } = true;
    }
    public class GridOptionsBehavior { public bool Editable { get; set; } = true; }
    public class GridOptionsCustomization { public bool AllowFilter { get; set; } = true; public bool AllowSort { get; set; } = true; }
    public class GridOptionsSelection { public bool EnableAppearanceFocusedCell { get; set; } = true; public bool MultiSelect { get; set; } }
    public class GridOptionsFilter { public bool AllowFilterEditor { get; set; } = true; }

    // Row handles are positions in the filtered, sorted DataView (the grid's row indexes).
    public class GridView : BaseView
    {
        public const int InvalidRowHandle = int.MinValue;
        GridControl gc;
        DataView dv;
        BindingSource bs;
        string filter;

        public List<GridColumn> Columns { get; } = new List<GridColumn>();
        public List<GridColumnSortInfo> SortInfo { get; } = new List<GridColumnSortInfo>();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public int DetailHeight { get; set; }
        public event EventHandler<RowCellCustomDrawEventArgs> CustomDrawCell;

        public GridControl GridControl
        {
            get => gc;
            set
            {
                gc = value;
                var g = gc.Grid;
                g.CellFormatting += (s, e) =>
                {
                    if (CustomDrawCell == null || e.RowIndex < 0 || e.CellStyle == null) return;
                    var a = new RowCellCustomDrawEventArgs(e.RowIndex, (GridColumn)g.Columns[e.ColumnIndex].Tag, e.CellStyle.BackColor);
                    CustomDrawCell(this, a);
                    e.CellStyle.BackColor = a.Appearance.BackColor;
                };
                // A ticked check box goes to the DataRow at once.
                g.CellContentClick += (s, e) => { if (g.IsCurrentCellInEditMode) g.EndEdit(); };
                g.CellValueChanged += (s, e) => bs?.EndEdit();
                g.SizeChanged += (s, e) => CapWidths();
            }
        }

        public string ActiveFilterString
        {
            get => filter;
            set { filter = value; if (dv != null) dv.RowFilter = value; }
        }

        internal void Bind(DataTable table)
        {
            var g = gc.Grid;
            dv = new DataView(table) { Sort = string.Join(", ", SortInfo.Select(s => "[" + s.Column.FieldName + "] ASC")), RowFilter = filter };
            bs = new BindingSource { DataSource = dv };
            g.DataSource = null;
            g.Columns.Clear();
            g.RowHeadersVisible = OptionsView.ShowIndicator;
            g.MultiSelect = OptionsSelection.MultiSelect;
            foreach (var c in Columns) c.View = this;
            foreach (var c in Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex))
            {
                var dc = table.Columns[c.FieldName];
                DataGridViewColumn col = dc != null && dc.DataType == typeof(bool) ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                col.DataPropertyName = c.FieldName;
                col.HeaderText = c.Caption;
                col.ToolTipText = c.ToolTip;
                col.Tag = c;
                col.FillWeight = c.Width > 0 ? c.Width : 75;
                if (c.MinWidth > 2) col.MinimumWidth = c.MinWidth;
                col.ReadOnly = !OptionsBehavior.Editable || !c.OptionsColumn.AllowEdit;
                col.SortMode = OptionsCustomization.AllowSort ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
                g.Columns.Add(col);
            }
            g.DataSource = bs;
            CapWidths();
        }

        // A column with MaxWidth stops there; the fill columns share the rest by their weights.
        void CapWidths()
        {
            var capped = gc.Grid.Columns.Cast<DataGridViewColumn>().Where(col => ((GridColumn)col.Tag).MaxWidth > 0).ToList();
            capped.ForEach(col => col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill);
            DataGridViewColumn wide;
            while ((wide = capped.FirstOrDefault(col => col.AutoSizeMode == DataGridViewAutoSizeColumnMode.Fill && col.Width > ((GridColumn)col.Tag).MaxWidth)) != null)
            {
                wide.Width = ((GridColumn)wide.Tag).MaxWidth;
                wide.AutoSizeMode = DataGridViewAutoSizeColumnMode.None;
            }
        }

        public int RowCount => dv?.Count ?? 0;
        public int FocusedRowHandle => RowCount > 0 ? bs.Position : InvalidRowHandle;
        public int SelectedRowsCount => FocusedRowHandle >= 0 ? 1 : 0;
        public object GetRowCellValue(int rowHandle, string fieldName) => rowHandle >= 0 && rowHandle < RowCount ? dv[rowHandle][fieldName] : null;
        public void RefreshData() { bs?.ResetBindings(false); }
    }
}
