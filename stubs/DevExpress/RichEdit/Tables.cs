// Stands in for the DevExpress RichEdit document API (not the real library): tables, their rows
// and cells, cell widths, shading and borders, kept as OpenXml tables in the document body.
using System;
using System.Drawing;
using System.Linq;
using DocumentFormat.OpenXml;
using W = DocumentFormat.OpenXml.Wordprocessing;

namespace DevExpress.XtraRichEdit.API.Native
{
    public enum TableBorderLineStyle { None, Single }
    public enum WidthType { Fixed, FiftiethsOfPercent }

    public class TableCollection
    {
        // At the start of a paragraph the table goes before it; inside one, the paragraph is split and
        // the table goes between the halves. The position ends up just after the table. A table of no
        // rows is left out: a word processor takes it for a damaged file.
        public Table Create(DocumentPosition pos, int rowCount, int columnCount)
        {
            var t = new W.Table(new W.TableProperties(
                new W.TableWidth { Width = "0", Type = W.TableWidthUnitValues.Auto },
                new W.TableBorders(TableCellBorder.Make<W.TopBorder>(true), TableCellBorder.Make<W.LeftBorder>(true),
                    TableCellBorder.Make<W.BottomBorder>(true), TableCellBorder.Make<W.RightBorder>(true),
                    TableCellBorder.Make<W.InsideHorizontalBorder>(true), TableCellBorder.Make<W.InsideVerticalBorder>(true))));
            var grid = t.AppendChild(new W.TableGrid());
            for (int c = 0; c < columnCount; c++) grid.AppendChild(new W.GridColumn { Width = (9000 / columnCount).ToString() });
            for (int r = 0; r < rowCount; r++)
            {
                var row = t.AppendChild(new W.TableRow());
                for (int c = 0; c < columnCount; c++)
                    row.AppendChild(new W.TableCell(new W.TableCellProperties(new W.TableCellWidth { Width = "0", Type = W.TableWidthUnitValues.Auto }), new W.Paragraph()));
            }
            if (rowCount == 0) return new Table(t);
            var p = pos.Paragraph;
            if (pos.After == null) p.InsertBeforeSelf(t);
            else
            {
                var rest = Document.Split(pos);
                p.InsertAfterSelf(t);
                pos.Set(rest, null);
            }
            return new Table(t);
        }
    }

    public class Table
    {
        internal readonly W.Table El;
        internal Table(W.Table el) { El = el; }

        public TableRowCollection Rows { get { return new TableRowCollection(El); } }
        public void BeginUpdate() { }
        public void EndUpdate() { }

        // Merges a column's cells from one row down to another. The lower cells' non-empty paragraphs
        // move into the top cell.
        public void MergeCells(TableCell mergeFrom, TableCell mergeTo)
        {
            var rows = El.Elements<W.TableRow>().ToList();
            int r1 = rows.IndexOf((W.TableRow)mergeFrom.El.Parent), r2 = rows.IndexOf((W.TableRow)mergeTo.El.Parent);
            int c = mergeFrom.El.Parent.Elements<W.TableCell>().ToList().IndexOf(mergeFrom.El);
            var top = mergeFrom.El;
            for (int r = r1; r <= r2; r++)
            {
                var cell = rows[r].Elements<W.TableCell>().ElementAt(c);
                TableCell.Props(cell).VerticalMerge = new W.VerticalMerge { Val = r == r1 ? W.MergedCellValues.Restart : W.MergedCellValues.Continue };
                if (r == r1) continue;
                foreach (var p in cell.Elements<W.Paragraph>().ToList())
                {
                    p.Remove();
                    if (Document.Text(p).Length > 0) top.AppendChild(p);
                }
                cell.AppendChild(new W.Paragraph());
            }
        }
    }

    public class TableRowCollection
    {
        readonly W.Table t;
        internal TableRowCollection(W.Table t) { this.t = t; }
        public TableRow this[int index] { get { return new TableRow(t.Elements<W.TableRow>().ElementAt(index)); } }
    }

    public class TableRow
    {
        readonly W.TableRow row;
        internal TableRow(W.TableRow row) { this.row = row; }
        public TableCellCollection Cells { get { return new TableCellCollection(row); } }
    }

    public class TableCellCollection
    {
        readonly W.TableRow row;
        internal TableCellCollection(W.TableRow row) { this.row = row; }
        public TableCell this[int index] { get { return new TableCell(row.Elements<W.TableCell>().ElementAt(index)); } }
    }

    public class TableCell
    {
        internal readonly W.TableCell El;
        internal TableCell(W.TableCell el) { El = el; }

        internal static W.TableCellProperties Props(W.TableCell cell)
        {
            return cell.TableCellProperties ?? (cell.TableCellProperties = new W.TableCellProperties());
        }

        W.TableCellWidth Width { get { var p = Props(El); return p.TableCellWidth ?? (p.TableCellWidth = new W.TableCellWidth()); } }

        public WidthType PreferredWidthType
        {
            set { Width.Type = value == WidthType.Fixed ? W.TableWidthUnitValues.Dxa : W.TableWidthUnitValues.Pct; }
        }

        // Fiftieths of a percent as they are; fixed widths in document units.
        public float PreferredWidth
        {
            set
            {
                var w = Width;
                if (w.Type != null && w.Type.Value == W.TableWidthUnitValues.Pct) w.Width = ((int)Math.Round(value)).ToString();
                else
                {
                    w.Type = W.TableWidthUnitValues.Dxa;
                    w.Width = Document.Twips(value).ToString();
                }
            }
        }

        public Color BackgroundColor
        {
            set { Props(El).Shading = new W.Shading { Val = W.ShadingPatternValues.Clear, Color = "auto", Fill = Document.Hex(value) }; }
        }

        public TableCellBorders Borders { get { return new TableCellBorders(El); } }

        public DocumentRange Range
        {
            get
            {
                var last = El.Elements<W.Paragraph>().Last();
                return new DocumentRange(new DocumentPosition(El.Elements<W.Paragraph>().First(), null), new DocumentPosition(last, last.LastChild));
            }
        }
    }

    public class TableCellBorders
    {
        internal TableCellBorders(W.TableCell cell)
        {
            Top = new TableCellBorder(cell, 0);
            Left = new TableCellBorder(cell, 1);
            Bottom = new TableCellBorder(cell, 2);
            Right = new TableCellBorder(cell, 3);
        }
        public TableCellBorder Top { get; private set; }
        public TableCellBorder Left { get; private set; }
        public TableCellBorder Bottom { get; private set; }
        public TableCellBorder Right { get; private set; }
    }

    public class TableCellBorder
    {
        readonly W.TableCell cell;
        readonly int side;
        internal TableCellBorder(W.TableCell cell, int side) { this.cell = cell; this.side = side; }

        internal static T Make<T>(bool single) where T : W.BorderType, new()
        {
            return single ? new T { Val = W.BorderValues.Single, Size = 4, Space = 0, Color = "auto" } : new T { Val = W.BorderValues.Nil };
        }

        public TableBorderLineStyle LineStyle
        {
            set
            {
                var p = TableCell.Props(cell);
                var b = p.TableCellBorders ?? (p.TableCellBorders = new W.TableCellBorders());
                bool single = value == TableBorderLineStyle.Single;
                switch (side)
                {
                    case 0: b.TopBorder = Make<W.TopBorder>(single); break;
                    case 1: b.LeftBorder = Make<W.LeftBorder>(single); break;
                    case 2: b.BottomBorder = Make<W.BottomBorder>(single); break;
                    default: b.RightBorder = Make<W.RightBorder>(single); break;
                }
            }
        }
    }
}
