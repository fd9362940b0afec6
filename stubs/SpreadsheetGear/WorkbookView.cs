// Stand-in for SpreadsheetGear.Windows.Forms.WorkbookView and its CommandManager and event types: an
// editable grid of the active sheet of an NPOI workbook, drawn here, with sheet tabs, selection, active
// cell, copy/cut/paste, undo/redo, the events the program handles, and Print/PrintPreview through a
// PrintDocument (the preview drawing its own pages when no printer is installed).
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using NPOI.HSSF.UserModel;
using NPOI.HSSF.Util;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;
using HorizontalAlignment = NPOI.SS.UserModel.HorizontalAlignment;

namespace SpreadsheetGear.Windows.Forms
{
    [Flags] public enum RangeExplorerCategoryFlags { Alignment = 1, Font = 2, All = 0xFF }
    public class ActiveTabChangedEventArgs : EventArgs { }
    public class CalculateEventArgs : EventArgs { }
    public class CellBeginEditEventArgs : EventArgs { public bool Cancel { get; set; } }
    public class RangeChangedEventArgs : EventArgs { }
    public class RangeSelectionChangedEventArgs : EventArgs { }
    public class ShowErrorEventArgs : EventArgs { public string Caption { get; set; } }
    public delegate void ActiveTabChangedEventHandler(object sender, ActiveTabChangedEventArgs e);
    public delegate void CalculateEventHandler(object sender, CalculateEventArgs e);
    public delegate void CellBeginEditEventHandler(object sender, CellBeginEditEventArgs e);
    public delegate void RangeChangedEventHandler(object sender, RangeChangedEventArgs e);
    public delegate void RangeSelectionChangedEventHandler(object sender, RangeSelectionChangedEventArgs e);
    public delegate void ShowErrorEventHandler(object sender, ShowErrorEventArgs e);

    /// <summary>The workbook set a format dialog works on: the view whose selection it formats.</summary>
    internal class WorkbookSet : IWorkbookSet
    {
        internal readonly WorkbookView View;

        internal WorkbookSet(WorkbookView view) { View = view; }
    }

    /// <summary>One cell's entry before and after an edit made through the view.</summary>
    internal class CellEdit
    {
        internal readonly Worksheet Worksheet;
        internal readonly int Row, Column;
        internal readonly string Before, After;

        internal CellEdit(Worksheet worksheet, int row, int column, string before, string after)
        {
            Worksheet = worksheet; Row = row; Column = column; Before = before; After = after;
        }
    }

    /// <summary>Undo and redo of the edits made through the view.</summary>
    public class CommandManager
    {
        readonly WorkbookView view;
        readonly Stack<List<CellEdit>> undo = new Stack<List<CellEdit>>(), redo = new Stack<List<CellEdit>>();

        internal CommandManager(WorkbookView view) { this.view = view; }

        public bool CanUndo { get { return undo.Count > 0; } }
        public bool CanRedo { get { return redo.Count > 0; } }

        public void Undo()
        {
            if (!CanUndo) return;
            var edits = undo.Pop();
            view.Replay(edits, true);
            redo.Push(edits);
        }

        public void Redo()
        {
            if (!CanRedo) return;
            var edits = redo.Pop();
            view.Replay(edits, false);
            undo.Push(edits);
        }

        internal void Record(List<CellEdit> edits)
        {
            undo.Push(edits);
            redo.Clear();
        }

        internal void Clear()
        {
            undo.Clear();
            redo.Clear();
        }
    }

    /// <summary>A row or column as laid out: its index, start and size (pixels on screen, hundredths of an inch on paper).</summary>
    internal struct Band
    {
        public int Index;
        public float Start, Size;
    }

    public class WorkbookView : Control
    {
        const int HeaderWidth = 40, HeaderHeight = 20;
        const string ProtectedMessage = "The cell is locked on a protected sheet and cannot be changed.";
        static readonly Color GridColor = Color.FromArgb(218, 220, 221);
        static readonly Dictionary<string, System.Drawing.Font> Fonts = new Dictionary<string, System.Drawing.Font>();

        readonly VScrollBar verticalScrollBar = new VScrollBar();
        readonly HScrollBar horizontalScrollBar = new HScrollBar();
        readonly TextBox editor = new TextBox { Visible = false, BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle };
        readonly CommandManager commands;
        readonly object lockObject = new object();
        readonly List<KeyValuePair<Rectangle, Worksheet>> tabs = new List<KeyValuePair<Rectangle, Worksheet>>();
        Workbook workbook;
        Range shownSelection;
        List<Band> rowsShown = new List<Band>(), columnsShown = new List<Band>();
        bool editing, dragging, scrollBarsStale = true;
        int editRow, editColumn, farRow, farColumn;
        enum Pick { None, Cell, Row, Column }
        Pick dragKind;
        string displayReference;
        Color extraColor = SystemColors.AppWorkspace;

        // a menu clicked under Mono takes the focus flag but not the focus: the view still counts as focused, as on Windows
        public override bool Focused { get { return base.Focused || ContainsFocus; } }

        public WorkbookView()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint
                | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            commands = new CommandManager(this);
            Controls.Add(verticalScrollBar);
            Controls.Add(horizontalScrollBar);
            Controls.Add(editor);
            verticalScrollBar.Scroll += (sender, e) => ScrollTo(e.NewValue, -1);
            horizontalScrollBar.Scroll += (sender, e) => ScrollTo(-1, e.NewValue);
            editor.KeyDown += EditorKeyDown;
            editor.PreviewKeyDown += (sender, e) => { if (e.KeyCode == Keys.Tab) e.IsInputKey = true; };
            editor.Leave += (sender, e) => EndEdit(true);
        }

        public event ActiveTabChangedEventHandler ActiveTabChanged;
        public event CalculateEventHandler Calculate;
        public event CellBeginEditEventHandler CellBeginEdit;
        public event RangeChangedEventHandler RangeChanged;
        public event RangeSelectionChangedEventHandler RangeSelectionChanged;
        public event ShowErrorEventHandler ShowError;

        /// <summary>Raised whenever what the view shows may have changed; the formula bar follows it.</summary>
        internal event EventHandler DisplayChanged;

        public IWorkbook ActiveWorkbook
        {
            get { return workbook; }
            set
            {
                EndEdit(false);
                if (workbook != null) { workbook.Changed -= WorkbookChanged; workbook.ValuesSet -= ValuesSet; }
                workbook = (Workbook)value;
                if (workbook != null) { workbook.Changed += WorkbookChanged; workbook.ValuesSet += ValuesSet; }
                commands.Clear();
                WorkbookChanged(this, EventArgs.Empty);
            }
        }

        internal Worksheet Sheet { get { return workbook == null ? null : (Worksheet)workbook.ActiveSheet; } }

        public IWorksheet ActiveWorksheet
        {
            get { return Sheet; }
            set { value.Select(); }
        }

        public IRange ActiveCell
        {
            get
            {
                var sheet = Sheet;
                return sheet == null ? null : new Range(sheet, sheet.Window.ActiveRow, sheet.Window.ActiveColumn, sheet.Window.ActiveRow, sheet.Window.ActiveColumn, false);
            }
        }

        public CommandManager ActiveCommandManager { get { return commands; } }
        /// <summary>
        /// Each call builds a new WorkbookSet around this view, so two calls never give the same
        /// object. SpreadsheetGear gives the one workbook set that the active workbook belongs to.
        /// </summary>
        public IWorkbookSet ActiveWorkbookSet { get { return new WorkbookSet(this); } }
        public IWorkbookWindowInfo ActiveWorkbookWindowInfo { get { return workbook == null ? null : workbook.WindowInfo; } }
        public IWorksheetWindowInfo ActiveWorksheetWindowInfo { get { return Sheet == null ? null : Sheet.Window; } }

        /// <summary>
        /// A reference such as "'[Book.xls]Sheet'!$A$1:$H$40": while that sheet is shown, only that range
        /// is shown and editable, and the rest is painted in ExtraColor.
        /// </summary>
        public string DisplayReference
        {
            get { return displayReference; }
            set { displayReference = value; Invalidate(); }
        }

        public Color ExtraColor
        {
            get { return extraColor; }
            set { extraColor = value; Invalidate(); }
        }

        /// <summary>Workbook access is serialised through this lock, which one thread may take again.</summary>
        public void GetLock() { Monitor.Enter(lockObject); }

        /// <summary>
        /// The lock object belongs to this view alone. SpreadsheetGear's GetLock and ReleaseLock
        /// take the lock of the view's workbook set, which is shared with all code using the
        /// workbooks of that set.
        /// </summary>
        public void ReleaseLock() { Monitor.Exit(lockObject); }

        void ValuesSet(object sender, EventArgs e)
        {
            if (RangeChanged != null) RangeChanged(this, new RangeChangedEventArgs());
            if (Calculate != null) Calculate(this, new CalculateEventArgs());
        }

        /// <summary>Repaints, and raises RangeSelectionChanged when the selection or the shown sheet changed, by code or by the user.</summary>
        void WorkbookChanged(object sender, EventArgs e)
        {
            scrollBarsStale = true;
            Invalidate();
            var selection = Sheet == null ? null : Sheet.Window.Selection;
            if (selection != shownSelection)
            {
                shownSelection = selection;
                if (RangeSelectionChanged != null && selection != null) RangeSelectionChanged(this, new RangeSelectionChangedEventArgs());
            }
            if (DisplayChanged != null) DisplayChanged(this, EventArgs.Empty);
        }

        Range DisplayArea()
        {
            var sheet = Sheet;
            if (string.IsNullOrEmpty(displayReference) || sheet == null) return null;
            int bang = displayReference.LastIndexOf('!');
            if (bang < 0) return null;
            var sheetName = displayReference.Substring(0, bang).Trim('\'');
            sheetName = sheetName.Substring(sheetName.IndexOf(']') + 1);
            return string.Equals(sheetName, sheet.Name, StringComparison.OrdinalIgnoreCase) ? Range.Parse(sheet, displayReference.Substring(bang + 1)) : null;
        }

        static bool Contains(Range range, int row, int column)
        {
            return range == null || (row >= range.FirstRow && row <= range.LastRow && column >= range.FirstColumn && column <= range.LastColumn);
        }

        bool IsReadOnly(int row, int column)
        {
            var sheet = Sheet;
            return sheet.Sheet.Protect && new Range(sheet, row, column, row, column, false).Locked;
        }

        void ShowErrorMessage(string message)
        {
            var args = new ShowErrorEventArgs { Caption = "Spreadsheet" };
            if (ShowError != null) ShowError(this, args);
            MessageBox.Show(this, message, args.Caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        // ----- layout -----

        static float ColumnPoints(NPOI.SS.UserModel.ISheet sheet, int column)
        {
            return sheet.IsColumnHidden(column) ? 0 : (float)sheet.GetColumnWidthInPixels(column) * 0.75f;
        }

        static float RowPoints(NPOI.SS.UserModel.ISheet sheet, int index)
        {
            var row = sheet.GetRow(index);
            return row == null ? sheet.DefaultRowHeightInPoints : row.ZeroHeight ? 0 : row.HeightInPoints;
        }

        /// <summary>The rows or columns from first on that start before end; hidden ones are left out.</summary>
        static List<Band> Bands(int first, int last, float start, float end, Func<int, float> size)
        {
            var bands = new List<Band>();
            for (int index = first; index <= last && start < end; index++)
            {
                float extent = size(index);
                if (extent <= 0) continue;
                bands.Add(new Band { Index = index, Start = start, Size = extent });
                start += extent;
            }
            return bands;
        }

        bool Headings { get { return Sheet.Window.DisplayHeadings; } }
        int TabStripWidth { get { return workbook != null && workbook.Window.DisplayWorkbookTabs ? ClientSize.Width / 2 : 0; } }

        Rectangle GridArea
        {
            get
            {
                int left = Headings ? HeaderWidth : 0, top = Headings ? HeaderHeight : 0;
                return Rectangle.FromLTRB(left, top, ClientSize.Width - verticalScrollBar.Width, ClientSize.Height - horizontalScrollBar.Height);
            }
        }

        void LayoutGrid()
        {
            var sheet = Sheet;
            var area = GridArea;
            columnsShown = Bands(sheet.Window.ScrollColumn, sheet.MaxColumn, area.Left, area.Right, column => ColumnPoints(sheet.Sheet, column) * 4 / 3);
            rowsShown = Bands(sheet.Window.ScrollRow, sheet.MaxRow, area.Top, area.Bottom, row => RowPoints(sheet.Sheet, row) * 4 / 3);
        }

        static int LastUsedColumn(NPOI.SS.UserModel.ISheet sheet)
        {
            int last = 0;
            foreach (IRow row in sheet) last = Math.Max(last, row.LastCellNum - 1);
            return last;
        }

        void UpdateScrollBars()
        {
            int tabWidth = TabStripWidth;
            verticalScrollBar.SetBounds(ClientSize.Width - verticalScrollBar.Width, 0, verticalScrollBar.Width, ClientSize.Height - horizontalScrollBar.Height);
            horizontalScrollBar.SetBounds(tabWidth, ClientSize.Height - horizontalScrollBar.Height, ClientSize.Width - tabWidth - verticalScrollBar.Width, horizontalScrollBar.Height);
            var sheet = Sheet;
            if (sheet == null) return;
            var window = sheet.Window;
            verticalScrollBar.LargeChange = Math.Max(1, rowsShown.Count - 1);
            verticalScrollBar.Maximum = Math.Min(sheet.MaxRow, Math.Max(Math.Max(sheet.Sheet.LastRowNum, window.ActiveRow), window.ScrollRow) + 2 * verticalScrollBar.LargeChange);
            verticalScrollBar.Value = Math.Min(window.ScrollRow, verticalScrollBar.Maximum);
            horizontalScrollBar.LargeChange = Math.Max(1, columnsShown.Count - 1);
            horizontalScrollBar.Maximum = Math.Min(sheet.MaxColumn, Math.Max(Math.Max(LastUsedColumn(sheet.Sheet), window.ActiveColumn), window.ScrollColumn) + 2 * horizontalScrollBar.LargeChange);
            horizontalScrollBar.Value = Math.Min(window.ScrollColumn, horizontalScrollBar.Maximum);
        }

        void ScrollTo(int row, int column)
        {
            EndEdit(true);
            if (Sheet == null) return;
            if (row >= 0) Sheet.Sheet.TopRow = (short)row;
            if (column >= 0) Sheet.Sheet.LeftCol = (short)column;
            Invalidate();
        }

        void EnsureVisible(int row, int column)
        {
            var window = Sheet.Window;
            LayoutGrid();
            if (row < window.ScrollRow) window.ScrollRow = row;
            else if (rowsShown.Count > 1 && row >= rowsShown[rowsShown.Count - 1].Index) window.ScrollRow = window.ScrollRow + row - rowsShown[rowsShown.Count - 2].Index;
            if (column < window.ScrollColumn) window.ScrollColumn = column;
            else if (columnsShown.Count > 1 && column >= columnsShown[columnsShown.Count - 1].Index) window.ScrollColumn = window.ScrollColumn + column - columnsShown[columnsShown.Count - 2].Index;
        }

        Rectangle CellRectangle(int row, int column)
        {
            LayoutGrid();
            foreach (var rowBand in rowsShown)
                if (rowBand.Index == row)
                    foreach (var columnBand in columnsShown)
                        if (columnBand.Index == column)
                            return Rectangle.Round(new RectangleF(columnBand.Start, rowBand.Start, columnBand.Size, rowBand.Size));
            return Rectangle.Empty;
        }

        static int Find(List<Band> bands, float position)
        {
            foreach (var band in bands)
                if (position >= band.Start && position < band.Start + band.Size) return band.Index;
            return bands.Count == 0 ? -1 : position < bands[0].Start ? bands[0].Index : bands[bands.Count - 1].Index;
        }

        // ----- painting -----

        protected override void OnPaint(PaintEventArgs e)
        {
            // Only fills, gridlines, merged areas and text are drawn. Cell borders, shapes and
            // charts are not drawn, and there are no frozen panes. SpreadsheetGear's view shows
            // all of these.
            base.OnPaint(e);
            var graphics = e.Graphics;
            var sheet = Sheet;
            graphics.Clear(BackColor);
            if (sheet == null)
            {
                UpdateScrollBars();
                return;
            }
            LayoutGrid();
            if (scrollBarsStale)
            {
                scrollBarsStale = false;
                UpdateScrollBars();
            }
            var grid = GridArea;
            graphics.SetClip(grid);
            PaintCells(graphics, sheet, rowsShown, columnsShown, sheet.Window.DisplayGridlines, DisplayArea(), extraColor);
            PaintSelection(graphics, sheet.Window);
            graphics.ResetClip();
            if (Headings) PaintHeadings(graphics, sheet.Window.Selection);
            PaintTabs(graphics);
        }

        static System.Drawing.Font FontFor(NPOI.SS.UserModel.IFont font)
        {
            var style = (font.IsBold ? FontStyle.Bold : 0) | (font.IsItalic ? FontStyle.Italic : 0)
                | (font.Underline != FontUnderlineType.None ? FontStyle.Underline : 0) | (font.IsStrikeout ? FontStyle.Strikeout : 0);
            var key = font.FontName + "|" + font.FontHeightInPoints + "|" + style;
            System.Drawing.Font drawn;
            if (!Fonts.TryGetValue(key, out drawn))
                Fonts[key] = drawn = new System.Drawing.Font(font.FontName, (float)Math.Max(1, font.FontHeightInPoints), style, GraphicsUnit.Point);
            return drawn;
        }

        static Color? ColorOf(IColor color)
        {
            byte[] rgb = null;
            if (color is HSSFColor && ((HSSFColor)color).Indexed != HSSFColor.Automatic.Index) rgb = ((HSSFColor)color).RGB;
            else if (color is XSSFColor) rgb = ((XSSFColor)color).RGB;
            if (rgb == null || rgb.Length < 3) return null;
            return Color.FromArgb(rgb[rgb.Length - 3], rgb[rgb.Length - 2], rgb[rgb.Length - 1]);
        }

        /// <summary>The font's colour; black for automatic (0x7FFF in .xls files) or unknown colours.</summary>
        static Color FontColor(Workbook workbook, NPOI.SS.UserModel.IFont font)
        {
            Color? color = null;
            if (font is HSSFFont && font.Color != short.MaxValue) color = ColorOf(((HSSFFont)font).GetHSSFColor((HSSFWorkbook)workbook.Book));
            else if (font is XSSFFont) color = ColorOf(((XSSFFont)font).GetXSSFColor());
            return color ?? Color.Black;
        }

        static bool IsBlank(ICell cell) { return cell == null || cell.CellType == CellType.Blank; }

        /// <summary>
        /// Draws cells of one sheet: fills, gridlines, merged areas and text through each cell's font,
        /// alignment and number format. Left-aligned text runs on over empty cells to its right. Cells
        /// outside area are painted in extraColor only.
        /// </summary>
        internal static void PaintCells(Graphics graphics, Worksheet worksheet, List<Band> rows, List<Band> columns, bool gridlines, Range area, Color extraColor)
        {
            if (rows.Count == 0 || columns.Count == 0) return;
            var sheet = worksheet.Sheet;
            var workbook = worksheet.Workbook;
            var merged = new List<KeyValuePair<CellRangeAddress, RectangleF>>();
            var covered = new HashSet<long>();
            int firstRow = rows[0].Index, lastRow = rows[rows.Count - 1].Index, firstColumn = columns[0].Index, lastColumn = columns[columns.Count - 1].Index;
            foreach (var region in sheet.MergedRegions)
            {
                if (region.LastRow < firstRow || region.FirstRow > lastRow || region.LastColumn < firstColumn || region.FirstColumn > lastColumn
                    || !Contains(area, region.FirstRow, region.FirstColumn)) continue;
                float left = float.MaxValue, top = float.MaxValue, right = 0, bottom = 0;
                foreach (var row in rows)
                    if (row.Index >= region.FirstRow && row.Index <= region.LastRow) { top = Math.Min(top, row.Start); bottom = row.Start + row.Size; }
                foreach (var column in columns)
                    if (column.Index >= region.FirstColumn && column.Index <= region.LastColumn) { left = Math.Min(left, column.Start); right = column.Start + column.Size; }
                if (right <= left || bottom <= top) continue;
                merged.Add(new KeyValuePair<CellRangeAddress, RectangleF>(region, RectangleF.FromLTRB(left, top, right, bottom)));
                for (int r = region.FirstRow; r <= Math.Min(region.LastRow, lastRow); r++)
                    for (int c = region.FirstColumn; c <= Math.Min(region.LastColumn, lastColumn); c++) covered.Add(((long)r << 16) | (uint)c);
            }
            using (var gridPen = new Pen(GridColor))
            {
                foreach (var row in rows)
                    foreach (var column in columns)
                    {
                        var rectangle = new RectangleF(column.Start, row.Start, column.Size, row.Size);
                        if (!Contains(area, row.Index, column.Index))
                        {
                            using (var brush = new SolidBrush(extraColor)) graphics.FillRectangle(brush, rectangle);
                            continue;
                        }
                        var cell = sheet.GetRow(row.Index) == null ? null : sheet.GetRow(row.Index).GetCell(column.Index);
                        PaintFill(graphics, cell, rectangle);
                        if (gridlines && !covered.Contains(((long)row.Index << 16) | (uint)column.Index))
                            graphics.DrawRectangle(gridPen, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height);
                    }
                foreach (var region in merged)
                {
                    var cell = sheet.GetRow(region.Key.FirstRow) == null ? null : sheet.GetRow(region.Key.FirstRow).GetCell(region.Key.FirstColumn);
                    graphics.FillRectangle(Brushes.White, region.Value);
                    PaintFill(graphics, cell, region.Value);
                    if (gridlines) graphics.DrawRectangle(gridPen, region.Value.X, region.Value.Y, region.Value.Width, region.Value.Height);
                }
            }
            for (int r = 0; r < rows.Count; r++)
            {
                var sheetRow = sheet.GetRow(rows[r].Index);
                if (sheetRow == null) continue;
                for (int c = 0; c < columns.Count; c++)
                {
                    var cell = sheetRow.GetCell(columns[c].Index);
                    if (IsBlank(cell) || covered.Contains(((long)rows[r].Index << 16) | (uint)columns[c].Index) || !Contains(area, rows[r].Index, columns[c].Index)) continue;
                    var rectangle = new RectangleF(columns[c].Start, rows[r].Start, columns[c].Size, rows[r].Size);
                    var style = cell.CellStyle;
                    bool leftAligned = style.Alignment == HorizontalAlignment.Left || (style.Alignment == HorizontalAlignment.General && !(workbook.ValueOf(cell) is double));
                    for (int next = c + 1; leftAligned && !style.WrapText && next < columns.Count && IsBlank(sheetRow.GetCell(columns[next].Index))
                        && !covered.Contains(((long)rows[r].Index << 16) | (uint)columns[next].Index); next++)
                        rectangle.Width += columns[next].Size;
                    PaintText(graphics, workbook, cell, rectangle);
                }
            }
            foreach (var region in merged)
            {
                var sheetRow = sheet.GetRow(region.Key.FirstRow);
                var cell = sheetRow == null ? null : sheetRow.GetCell(region.Key.FirstColumn);
                if (!IsBlank(cell)) PaintText(graphics, workbook, cell, region.Value);
            }
        }

        static void PaintFill(Graphics graphics, ICell cell, RectangleF rectangle)
        {
            if (cell == null || cell.CellStyle.FillPattern != FillPattern.SolidForeground) return;
            var color = ColorOf(cell.CellStyle.FillForegroundColorColor);
            if (color == null) return;
            using (var brush = new SolidBrush(color.Value)) graphics.FillRectangle(brush, rectangle);
        }

        static void PaintText(Graphics graphics, Workbook workbook, ICell cell, RectangleF rectangle)
        {
            var text = workbook.TextOf(cell);
            if (text.Length == 0) return;
            var style = cell.CellStyle;
            var font = style.GetFont(workbook.Book);
            var format = new StringFormat(style.WrapText ? 0 : StringFormatFlags.NoWrap) { Trimming = StringTrimming.None };
            switch (style.Alignment)
            {
                case HorizontalAlignment.Left: format.Alignment = StringAlignment.Near; break;
                case HorizontalAlignment.Center:
                case HorizontalAlignment.CenterSelection: format.Alignment = StringAlignment.Center; break;
                case HorizontalAlignment.Right: format.Alignment = StringAlignment.Far; break;
                default: format.Alignment = workbook.ValueOf(cell) is double ? StringAlignment.Far : StringAlignment.Near; break;
            }
            format.LineAlignment = style.VerticalAlignment == VerticalAlignment.Top ? StringAlignment.Near
                : style.VerticalAlignment == VerticalAlignment.Center ? StringAlignment.Center : StringAlignment.Far;
            var inner = RectangleF.Inflate(rectangle, -2, -1);
            using (var brush = new SolidBrush(FontColor(workbook, font)))
            {
                var clip = graphics.Clip;
                graphics.IntersectClip(rectangle);
                graphics.DrawString(text, FontFor(font), brush, inner, format);
                graphics.Clip = clip;
            }
            format.Dispose();
        }

        void PaintSelection(Graphics graphics, WorksheetWindowInfo window)
        {
            var selection = window.Selection;
            RectangleF? selected = null, active = null;
            foreach (var row in rowsShown)
                foreach (var column in columnsShown)
                {
                    var rectangle = new RectangleF(column.Start, row.Start, column.Size, row.Size);
                    if (Contains(selection, row.Index, column.Index)) selected = selected == null ? rectangle : RectangleF.Union(selected.Value, rectangle);
                    if (row.Index == window.ActiveRow && column.Index == window.ActiveColumn) active = rectangle;
                }
            if (selected != null && (selection.RowCount > 1 || selection.ColumnCount > 1))
                using (var brush = new SolidBrush(Color.FromArgb(50, 0, 90, 200))) graphics.FillRectangle(brush, selected.Value);
            if (active != null)
                using (var pen = new Pen(Color.FromArgb(0, 60, 150), 2)) graphics.DrawRectangle(pen, active.Value.X, active.Value.Y, active.Value.Width, active.Value.Height);
        }

        void PaintHeadings(Graphics graphics, Range selection)
        {
            var grid = GridArea;
            var format = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
            using (var highlight = new SolidBrush(Color.FromArgb(200, 215, 235)))
            {
                graphics.FillRectangle(SystemBrushes.Control, 0, 0, grid.Right, HeaderHeight);
                graphics.FillRectangle(SystemBrushes.Control, 0, 0, HeaderWidth, grid.Bottom);
                graphics.SetClip(Rectangle.FromLTRB(HeaderWidth, 0, grid.Right, HeaderHeight));
                foreach (var column in columnsShown)
                {
                    var rectangle = new RectangleF(column.Start, 0, column.Size, HeaderHeight);
                    if (column.Index >= selection.FirstColumn && column.Index <= selection.LastColumn) graphics.FillRectangle(highlight, rectangle);
                    graphics.DrawRectangle(SystemPens.ControlDark, rectangle.X, rectangle.Y, rectangle.Width, rectangle.Height - 1);
                    graphics.DrawString(CellReference.ConvertNumToColString(column.Index), Font, SystemBrushes.ControlText, rectangle, format);
                }
                graphics.SetClip(Rectangle.FromLTRB(0, HeaderHeight, HeaderWidth, grid.Bottom));
                foreach (var row in rowsShown)
                {
                    var rectangle = new RectangleF(0, row.Start, HeaderWidth, row.Size);
                    if (row.Index >= selection.FirstRow && row.Index <= selection.LastRow) graphics.FillRectangle(highlight, rectangle);
                    graphics.DrawRectangle(SystemPens.ControlDark, rectangle.X, rectangle.Y, rectangle.Width - 1, rectangle.Height);
                    graphics.DrawString((row.Index + 1).ToString(), Font, SystemBrushes.ControlText, rectangle, format);
                }
                graphics.ResetClip();
            }
            format.Dispose();
        }

        /// <summary>Tabs of the visible sheets, left of the horizontal scroll bar; the active one is white.</summary>
        void PaintTabs(Graphics graphics)
        {
            tabs.Clear();
            int width = TabStripWidth, top = ClientSize.Height - horizontalScrollBar.Height;
            if (width == 0) return;
            graphics.FillRectangle(SystemBrushes.Control, 0, top, width, horizontalScrollBar.Height);
            int left = 2;
            var active = Sheet;
            for (int index = 0; index < workbook.Book.NumberOfSheets; index++)
            {
                var worksheet = workbook.Wrap(workbook.Book.GetSheetAt(index));
                if (worksheet.Visible != SheetVisibility.Visible && worksheet != active) continue;
                var bold = new System.Drawing.Font(Font, worksheet == active ? FontStyle.Bold : FontStyle.Regular);
                int tabWidth = (int)graphics.MeasureString(worksheet.Name, bold).Width + 12;
                var rectangle = new Rectangle(left, top, tabWidth, horizontalScrollBar.Height - 2);
                graphics.FillRectangle(worksheet == active ? Brushes.White : SystemBrushes.ControlLight, rectangle);
                graphics.DrawRectangle(SystemPens.ControlDark, rectangle);
                graphics.DrawString(worksheet.Name, bold, SystemBrushes.ControlText, left + 6, top + 2);
                bold.Dispose();
                tabs.Add(new KeyValuePair<Rectangle, Worksheet>(rectangle, worksheet));
                left += tabWidth;
            }
        }

        // ----- selection -----

        void SelectArea(Range selection, int activeRow, int activeColumn) { Sheet.Window.Select(selection, activeRow, activeColumn); }

        /// <summary>Makes a cell active, or with extend stretches the selection from the active cell to it.</summary>
        void SelectCell(int row, int column, bool extend)
        {
            var window = Sheet.Window;
            var area = DisplayArea();
            if (!Contains(area, row, column)) return;
            farRow = row;
            farColumn = column;
            EnsureVisible(row, column);
            if (extend) SelectArea(new Range(Sheet, window.ActiveRow, window.ActiveColumn, row, column, false), window.ActiveRow, window.ActiveColumn);
            else SelectArea(new Range(Sheet, row, column, row, column, false), row, column);
        }

        void SelectLines(Pick kind, int from, int to)
        {
            var sheet = Sheet;
            if (kind == Pick.Row) SelectArea(new Range(sheet, from, 0, to, sheet.MaxColumn, false), from, sheet.Window.ScrollColumn);
            else SelectArea(new Range(sheet, 0, from, sheet.MaxRow, to, true), sheet.Window.ScrollRow, from);
        }

        static int Step(int from, int delta, int last, Func<int, float> size)
        {
            int index = from;
            do index += Math.Sign(delta); while (index > 0 && index < last && size(index) <= 0);
            if (Math.Abs(delta) > 1) index = from + delta;
            return Math.Max(0, Math.Min(last, index));
        }

        void MoveBy(int rows, int columns, bool extend)
        {
            var sheet = Sheet;
            int row = extend ? farRow : sheet.Window.ActiveRow, column = extend ? farColumn : sheet.Window.ActiveColumn;
            if (rows != 0) row = Step(row, rows, sheet.MaxRow, index => RowPoints(sheet.Sheet, index));
            if (columns != 0) column = Step(column, columns, sheet.MaxColumn, index => ColumnPoints(sheet.Sheet, index));
            SelectCell(row, column, extend);
        }

        Pick HitTest(Point point, out int row, out int column)
        {
            LayoutGrid();
            row = Find(rowsShown, point.Y);
            column = Find(columnsShown, point.X);
            var grid = GridArea;
            if (row < 0 || column < 0 || point.X >= grid.Right || point.Y >= grid.Bottom) return Pick.None;
            if (point.Y < grid.Top) return point.X < grid.Left ? Pick.None : Pick.Column;
            if (point.X < grid.Left) return Pick.Row;
            return Pick.Cell;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            EndEdit(true);
            Focus();
            if (Sheet == null) return;
            foreach (var tab in tabs)
                if (tab.Key.Contains(e.Location))
                {
                    tab.Value.Select();
                    if (ActiveTabChanged != null) ActiveTabChanged(this, new ActiveTabChangedEventArgs());
                    return;
                }
            int row, column;
            var pick = HitTest(e.Location, out row, out column);
            bool extend = (ModifierKeys & Keys.Shift) != 0;
            if (e.Button == MouseButtons.Right)
            {
                if (pick == Pick.Cell && !Contains(Sheet.Window.Selection, row, column)) SelectCell(row, column, false);
                return;
            }
            dragKind = pick;
            dragging = pick != Pick.None;
            if (pick == Pick.Cell) SelectCell(row, column, extend);
            else if (pick == Pick.Row) { farRow = row; SelectLines(pick, extend ? Sheet.Window.ActiveRow : row, row); }
            else if (pick == Pick.Column) { farColumn = column; SelectLines(pick, extend ? Sheet.Window.ActiveColumn : column, column); }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!dragging || e.Button != MouseButtons.Left || Sheet == null) return;
            int row, column;
            HitTest(e.Location, out row, out column);
            if (row < 0 || column < 0) return;
            if (dragKind == Pick.Cell && (row != farRow || column != farColumn)) SelectCell(row, column, true);
            else if (dragKind == Pick.Row && row != farRow) { farRow = row; SelectLines(Pick.Row, Sheet.Window.Selection.FirstRow == row ? Sheet.Window.Selection.LastRow : Sheet.Window.ActiveRow, row); }
            else if (dragKind == Pick.Column && column != farColumn) { farColumn = column; SelectLines(Pick.Column, Sheet.Window.ActiveColumn, column); }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            dragging = false;
        }

        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            int row, column;
            if (Sheet != null && e.Button == MouseButtons.Left && HitTest(e.Location, out row, out column) == Pick.Cell) BeginEdit(null);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (Sheet == null) return;
            ScrollTo(Math.Max(0, Sheet.Window.ScrollRow - Math.Sign(e.Delta) * 3), -1);
            scrollBarsStale = true;
        }

        // ----- keyboard and editing -----

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Tab: case Keys.Enter:
                case Keys.PageUp: case Keys.PageDown: case Keys.Home: return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override bool IsInputChar(char charCode) { return !char.IsControl(charCode) || base.IsInputChar(charCode); }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || e.SuppressKeyPress || Sheet == null) return;
            bool shift = e.Shift;
            int page = Math.Max(1, rowsShown.Count - 1);
            switch (e.KeyCode)
            {
                case Keys.Up: MoveBy(-1, 0, shift); break;
                case Keys.Down: MoveBy(1, 0, shift); break;
                case Keys.Left: MoveBy(0, -1, shift); break;
                case Keys.Right: MoveBy(0, 1, shift); break;
                case Keys.PageUp: MoveBy(-page, 0, shift); break;
                case Keys.PageDown: MoveBy(page, 0, shift); break;
                case Keys.Home: SelectCell(Sheet.Window.ActiveRow, 0, shift); break;
                case Keys.Enter: MoveBy(shift ? -1 : 1, 0, false); break;
                case Keys.Tab: MoveBy(0, shift ? -1 : 1, false); break;
                case Keys.F2: BeginEdit(null); break;
                case Keys.Delete: ClearContents(); break;
                case Keys.C: if (e.Control) Copy(); else return; break;
                case Keys.X: if (e.Control) Cut(); else return; break;
                case Keys.V: if (e.Control) PasteFromKeyboard(); else return; break;
                case Keys.Z: if (e.Control) commands.Undo(); else return; break;
                case Keys.Y: if (e.Control) commands.Redo(); else return; break;
                default: return;
            }
            e.Handled = true;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (!e.Handled && Sheet != null && !char.IsControl(e.KeyChar))
            {
                BeginEdit(e.KeyChar.ToString());
                e.Handled = true;
            }
        }

        /// <summary>Edits the active cell in place, starting from initial or, when null, from its entry.</summary>
        void BeginEdit(string initial)
        {
            if (editing) return;
            var window = Sheet.Window;
            int row = window.ActiveRow, column = window.ActiveColumn;
            if (IsReadOnly(row, column))
            {
                ShowErrorMessage(ProtectedMessage);
                return;
            }
            var args = new CellBeginEditEventArgs();
            if (CellBeginEdit != null) CellBeginEdit(this, args);
            if (args.Cancel) return;
            EnsureVisible(row, column);
            var rectangle = CellRectangle(row, column);
            if (rectangle.IsEmpty) return;
            var range = new Range(Sheet, row, column, row, column, false);
            editing = true;
            editRow = row;
            editColumn = column;
            editor.Font = FontFor(range.StyleAt(row, column).GetFont(workbook.Book));
            editor.Bounds = new Rectangle(rectangle.X, rectangle.Y, Math.Max(rectangle.Width, 80), Math.Max(rectangle.Height, editor.PreferredHeight));
            editor.Text = initial ?? workbook.EntryOf(range.Cell(row, column, false));
            editor.Visible = true;
            editor.Focus();
            editor.SelectionStart = editor.Text.Length;
        }

        void EndEdit(bool commit)
        {
            if (!editing) return;
            editing = false;
            var text = editor.Text;
            editor.Visible = false;
            Focus();
            if (commit) ApplyEntries(new List<CellEdit> { new CellEdit(Sheet, editRow, editColumn, null, text) });
        }

        void EditorKeyDown(object sender, KeyEventArgs e)
        {
            switch (e.KeyCode)
            {
                case Keys.Enter: EndEdit(true); MoveBy(e.Shift ? -1 : 1, 0, false); break;
                case Keys.Tab: EndEdit(true); MoveBy(0, e.Shift ? -1 : 1, false); break;
                case Keys.Escape: EndEdit(false); break;
                default: return;
            }
            e.Handled = e.SuppressKeyPress = true;
        }

        /// <summary>
        /// Enters text into cells as a user types it, records the edits for undo and raises RangeChanged
        /// and Calculate. A formula that does not parse is reported and stops the remaining entries.
        /// </summary>
        internal void ApplyEntries(List<CellEdit> edits)
        {
            var done = new List<CellEdit>();
            try
            {
                foreach (var edit in edits)
                {
                    var cell = new Range(edit.Worksheet, edit.Row, edit.Column, edit.Row, edit.Column, false).Cell(edit.Row, edit.Column, true);
                    var before = workbook.EntryOf(cell);
                    workbook.Enter(cell, edit.After);
                    done.Add(new CellEdit(edit.Worksheet, edit.Row, edit.Column, before, edit.After));
                }
            }
            catch (Exception ex)
            {
                ShowErrorMessage(ex.Message);
            }
            if (done.Count == 0) return;
            commands.Record(done);
            AfterEdit();
        }

        internal void Replay(List<CellEdit> edits, bool undo)
        {
            for (int i = 0; i < edits.Count; i++)
            {
                var edit = edits[undo ? edits.Count - 1 - i : i];
                workbook.Enter(new Range(edit.Worksheet, edit.Row, edit.Column, edit.Row, edit.Column, false).Cell(edit.Row, edit.Column, true), undo ? edit.Before : edit.After);
            }
            AfterEdit();
        }

        /// <summary>After a user's change: recalculation, then RangeChanged and Calculate.</summary>
        internal void AfterEdit()
        {
            workbook.CellsChanged();
            if (RangeChanged != null) RangeChanged(this, new RangeChangedEventArgs());
            if (Calculate != null) Calculate(this, new CalculateEventArgs());
        }

        /// <summary>The selection's cells with content, row by row; only existing rows for whole columns.</summary>
        List<ICell> SelectedCells(bool withContent)
        {
            var selection = Sheet.Window.Selection;
            var cells = new List<ICell>();
            int lastRow = Math.Min(selection.LastRow, Sheet.Sheet.LastRowNum);
            for (int index = selection.FirstRow; index <= lastRow; index++)
            {
                var row = Sheet.Sheet.GetRow(index);
                if (row == null) continue;
                for (int column = selection.FirstColumn; column <= Math.Min(selection.LastColumn, row.LastCellNum - 1); column++)
                {
                    var cell = row.GetCell(column);
                    if (cell != null && (!withContent || !IsBlank(cell))) cells.Add(cell);
                }
            }
            return cells;
        }

        void ClearContents()
        {
            var edits = new List<CellEdit>();
            foreach (var cell in SelectedCells(true))
            {
                if (IsReadOnly(cell.RowIndex, cell.ColumnIndex))
                {
                    ShowErrorMessage(ProtectedMessage);
                    return;
                }
                edits.Add(new CellEdit(Sheet, cell.RowIndex, cell.ColumnIndex, null, ""));
            }
            if (edits.Count > 0) ApplyEntries(edits);
        }

        /// <summary>Puts the selection's text on the clipboard, tabs between cells and a line per row.</summary>
        public void Copy()
        {
            var selection = Sheet.Window.Selection;
            var text = new StringBuilder();
            int lastRow = Math.Min(selection.LastRow, Sheet.Sheet.LastRowNum), lastColumn = Math.Min(selection.LastColumn, LastUsedColumn(Sheet.Sheet));
            for (int row = selection.FirstRow; row <= lastRow; row++)
            {
                for (int column = selection.FirstColumn; column <= lastColumn; column++)
                {
                    if (column > selection.FirstColumn) text.Append('\t');
                    text.Append(new Range(Sheet, row, column, row, column, false).Text);
                }
                text.Append("\r\n");
            }
            if (text.Length > 0) Clipboard.SetText(text.ToString());
        }

        public void Cut()
        {
            Copy();
            ClearContents();
        }

        /// <summary>
        /// Enters the clipboard's text from the active cell on, one cell per tab-separated value and a row
        /// per line; skipBlanks leaves cells under empty values alone and transpose turns rows into columns.
        /// </summary>
        public void PasteSpecial(PasteType pasteType, PasteOperation pasteOperation, bool skipBlanks, bool transpose)
        {
            // The pasteType and pasteOperation arguments are never read. Each tab-separated value
            // is entered as if typed, through ApplyEntries, and only the clipboard's text is used.
            // SpreadsheetGear pastes only what pasteType names and combines it with the target
            // cells as pasteOperation says. For example, with the active cell at B2, the text
            // "1\t2\r\n3" fills B2, C2 and B3. With transpose, it fills B2, B3 and C2 instead.
            var text = Clipboard.GetText();
            if (string.IsNullOrEmpty(text)) return;
            var window = Sheet.Window;
            var lines = text.Replace("\r\n", "\n").TrimEnd('\n').Split('\n');
            var edits = new List<CellEdit>();
            for (int i = 0; i < lines.Length; i++)
            {
                var values = lines[i].Split('\t');
                for (int j = 0; j < values.Length; j++)
                {
                    if (skipBlanks && values[j].Length == 0) continue;
                    int row = window.ActiveRow + (transpose ? j : i), column = window.ActiveColumn + (transpose ? i : j);
                    if (IsReadOnly(row, column)) throw new InvalidOperationException(ProtectedMessage);
                    edits.Add(new CellEdit(Sheet, row, column, null, values[j]));
                }
            }
            ApplyEntries(edits);
        }

        void PasteFromKeyboard()
        {
            try { PasteSpecial(PasteType.Values, PasteOperation.None, false, false); }
            catch (InvalidOperationException ex) { ShowErrorMessage(ex.Message); }
        }

        // ----- printing -----

        /// <summary>
        /// Prints the active sheet's print area, or its used cells, with its margins and orientation:
        /// pages go down the rows first, then across the columns.
        /// </summary>
        SheetDocument CreatePrintDocument()
        {
            // Of the page setup, only the print area, the four margins, the orientation and the
            // print-gridlines flag are used. Scaling, headers, footers and print titles are not
            // applied, whereas SpreadsheetGear prints them.
            var worksheet = Sheet;
            var sheet = worksheet.Sheet;
            var setup = worksheet.PageSetup;
            var area = (setup.PrintArea == null ? null : Range.Parse(worksheet, setup.PrintArea))
                ?? new Range(worksheet, 0, 0, Math.Max(0, sheet.LastRowNum), LastUsedColumn(sheet), false);
            var document = new SheetDocument { DocumentName = worksheet.Name };
            document.DefaultPageSettings.Landscape = setup.Orientation == PageOrientation.Landscape;
            document.DefaultPageSettings.Margins = new Margins((int)(setup.LeftMargin * 100 / 72), (int)(setup.RightMargin * 100 / 72),
                (int)(setup.TopMargin * 100 / 72), (int)(setup.BottomMargin * 100 / 72));
            var pages = new List<KeyValuePair<List<Band>, List<Band>>>();
            int printed = 0;
            document.BeginPrint += (sender, e) => { pages.Clear(); printed = 0; };
            document.PrintPage += (sender, e) =>
            {
                var bounds = e.MarginBounds;
                if (pages.Count == 0)
                    foreach (var columns in Pages(area.FirstColumn, area.LastColumn, bounds.Left, bounds.Width, column => ColumnPoints(sheet, column) * 100 / 72))
                        foreach (var rows in Pages(area.FirstRow, area.LastRow, bounds.Top, bounds.Height, row => RowPoints(sheet, row) * 100 / 72))
                            pages.Add(new KeyValuePair<List<Band>, List<Band>>(rows, columns));
                e.Graphics.PageUnit = GraphicsUnit.Display;
                if (pages.Count > 0) PaintCells(e.Graphics, worksheet, pages[printed].Key, pages[printed].Value, sheet.IsPrintGridlines, null, Color.White);
                printed++;
                e.HasMorePages = printed < pages.Count;
            };
            return document;
        }

        /// <summary>Splits rows or columns first..last into pages of at most length each.</summary>
        static List<List<Band>> Pages(int first, int last, float start, float length, Func<int, float> size)
        {
            var pages = new List<List<Band>>();
            while (first <= last)
            {
                var page = Bands(first, last, start, start + length, size);
                if (page.Count > 1 && page[page.Count - 1].Start + page[page.Count - 1].Size > start + length) page.RemoveAt(page.Count - 1);
                if (page.Count == 0) break;
                pages.Add(page);
                first = page[page.Count - 1].Index + 1;
            }
            return pages;
        }

        public void Print(bool showPrintDialog)
        {
            using (var document = CreatePrintDocument())
            {
                if (showPrintDialog)
                    using (var dialog = new PrintDialog { Document = document, UseEXDialog = true })
                        if (dialog.ShowDialog(this) != DialogResult.OK) return;
                document.Print();
            }
        }

        public void PrintPreview()
        {
            using (var document = CreatePrintDocument())
            {
                if (PrinterSettings.InstalledPrinters.Count == 0) { ShowPages(document); return; }
                using (var dialog = new PrintPreviewDialog { Document = document })
                    dialog.ShowDialog(this);
            }
        }

        /// <summary>A PrintDocument whose pages can be drawn without a printer.</summary>
        class SheetDocument : PrintDocument
        {
            public void Begin() { OnBeginPrint(new PrintEventArgs()); }
            public void DrawPage(PrintPageEventArgs e) { OnPrintPage(e); }
        }

        /// <summary>The preview where no printer is installed: the pages drawn as letter-size pictures, 100 dots an inch.</summary>
        void ShowPages(SheetDocument document)
        {
            var setup = Sheet.PageSetup;
            var page = setup.Orientation == PageOrientation.Landscape ? new Rectangle(0, 0, 1100, 850) : new Rectangle(0, 0, 850, 1100);
            var margins = Rectangle.FromLTRB((int)(setup.LeftMargin * 100 / 72), (int)(setup.TopMargin * 100 / 72),
                page.Width - (int)(setup.RightMargin * 100 / 72), page.Height - (int)(setup.BottomMargin * 100 / 72));
            using (var form = new Form { Text = "Print Preview", Width = 900, Height = 900, StartPosition = FormStartPosition.CenterScreen })
            {
                var panel = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = Color.Gray, FlowDirection = FlowDirection.TopDown, WrapContents = false };
                form.Controls.Add(panel);
                document.Begin();
                var more = true;
                while (more)
                {
                    var bitmap = new Bitmap(page.Width, page.Height);
                    bitmap.SetResolution(100, 100);
                    using (var g = Graphics.FromImage(bitmap))
                    {
                        g.Clear(Color.White);
                        var e = new PrintPageEventArgs(g, margins, page, null);
                        document.DrawPage(e);
                        more = e.HasMorePages;
                    }
                    panel.Controls.Add(new PictureBox { Image = bitmap, Size = bitmap.Size, Margin = new Padding(10) });
                }
                form.ShowDialog(this);
                foreach (Control c in panel.Controls) ((PictureBox)c).Image.Dispose();
            }
        }
    }
}
