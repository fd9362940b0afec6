// Stand-in for SpreadsheetGear's IRange and IFont: a rectangle of cells on an NPOI sheet, with values,
// text, formats, fonts, alignment, locking, column widths and hidden rows or columns. Row and column
// numbers are 0-based; an index into a range counts from its top-left cell.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace SpreadsheetGear
{
    /// <summary>
    /// This interface declares only a small part of SpreadsheetGear's IRange: there is no Formula,
    /// for example. HorizontalAlignment, VerticalAlignment and WrapText exist only as internal
    /// members of Range, while SpreadsheetGear puts them on IRange itself.
    /// </summary>
    public interface IRange : IEnumerable
    {
        void Select();
        IRange this[int row, int column] { get; }
        IRange this[string address] { get; }
        object Value { get; set; }
        string Text { get; }
        string NumberFormat { get; set; }
        IFont Font { get; }
        bool Locked { get; set; }
        string Address { get; }
        IRange EntireRow { get; }
        IRange EntireColumn { get; }
        IRange Rows { get; }
        IRange Columns { get; }
        bool Hidden { get; set; }
        double ColumnWidth { get; set; }
        int RowCount { get; }
        int ColumnCount { get; }
        int Row { get; }
        int Column { get; }
        string GetAddress(bool rowAbsolute, bool columnAbsolute, ReferenceStyle referenceStyle);
    }
    /// <summary>
    /// This IFont exposes only Name, Size and Italic, and Bold is an internal member of Font.
    /// SpreadsheetGear's IFont also has Bold, Color, Underline and other members.
    /// </summary>
    public interface IFont { string Name { get; set; } double Size { get; set; } bool Italic { get; set; } }

    internal class Range : IRange
    {
        static readonly Regex Reference = new Regex(@"^\$?([A-Za-z]{1,3})?\$?(\d+)?(?::\$?([A-Za-z]{1,3})?\$?(\d+)?)?$");

        internal readonly Worksheet Worksheet;
        internal readonly int FirstRow, FirstColumn, LastRow, LastColumn;
        readonly bool columns;

        /// <param name="columns">Hidden acts on the columns (as for Columns and EntireColumn), else on the rows.</param>
        internal Range(Worksheet worksheet, int firstRow, int firstColumn, int lastRow, int lastColumn, bool columns)
        {
            Worksheet = worksheet;
            FirstRow = Math.Min(firstRow, lastRow);
            LastRow = Math.Max(firstRow, lastRow);
            FirstColumn = Math.Min(firstColumn, lastColumn);
            LastColumn = Math.Max(firstColumn, lastColumn);
            this.columns = columns;
        }

        /// <summary>Reads "A1", "A1:B2", "A:C" or "3:5" (with or without $); null when the text is none of these.</summary>
        internal static Range Parse(Worksheet worksheet, string reference)
        {
            var match = Reference.Match(reference.Trim());
            if (!match.Success) return null;
            Group column1 = match.Groups[1], row1 = match.Groups[2], column2 = match.Groups[3], row2 = match.Groups[4];
            bool pair = reference.Contains(":");
            if (!pair && !(column1.Success && row1.Success)) return null;
            if (pair && (column1.Success != column2.Success || row1.Success != row2.Success || !(column1.Success || row1.Success))) return null;
            if (!pair) { column2 = column1; row2 = row1; }
            return new Range(worksheet,
                row1.Success ? int.Parse(row1.Value) - 1 : 0,
                column1.Success ? CellReference.ConvertColStringToIndex(column1.Value.ToUpperInvariant()) : 0,
                row2.Success ? int.Parse(row2.Value) - 1 : worksheet.MaxRow,
                column2.Success ? CellReference.ConvertColStringToIndex(column2.Value.ToUpperInvariant()) : worksheet.MaxColumn,
                !row1.Success);
        }

        Workbook Workbook { get { return Worksheet.Workbook; } }
        NPOI.SS.UserModel.ISheet Sheet { get { return Worksheet.Sheet; } }

        /// <summary>Whole rows or whole columns: formats then go only to the cells that exist.</summary>
        bool Large { get { return LastRow - FirstRow >= Worksheet.MaxRow || LastColumn - FirstColumn >= Worksheet.MaxColumn; } }

        internal ICell Cell(int row, int column, bool create)
        {
            var sheetRow = create ? CellUtil.GetRow(row, Sheet) : Sheet.GetRow(row);
            if (sheetRow == null) return null;
            return create ? CellUtil.GetCell(sheetRow, column) : sheetRow.GetCell(column);
        }

        /// <summary>The style a cell shows: its own, else its column's, else the workbook's default.</summary>
        internal ICellStyle StyleAt(int row, int column)
        {
            var cell = Cell(row, column, false);
            return cell != null ? cell.CellStyle : Sheet.GetColumnStyle(column) ?? Workbook.Book.GetCellStyleAt(0);
        }

        /// <summary>Every cell of the range, created where missing; for whole rows or columns only the existing ones.</summary>
        internal IEnumerable<ICell> StyledCells()
        {
            var cells = new List<ICell>();
            if (Large)
            {
                foreach (IRow row in Sheet)
                    if (row.RowNum >= FirstRow && row.RowNum <= LastRow)
                        foreach (ICell cell in row)
                            if (cell.ColumnIndex >= FirstColumn && cell.ColumnIndex <= LastColumn) cells.Add(cell);
            }
            else
                for (int row = FirstRow; row <= LastRow; row++)
                    for (int column = FirstColumn; column <= LastColumn; column++)
                        cells.Add(Cell(row, column, true));
            return cells;
        }

        internal void SetStyleProperty(string property, object value)
        {
            foreach (var cell in StyledCells()) CellUtil.SetCellStyleProperty(cell, property, value);
            Workbook.OnChanged();
        }

        public void Select() { Worksheet.Window.Select(this, FirstRow, FirstColumn); }

        public IRange this[int row, int column]
        {
            get { return new Range(Worksheet, FirstRow + row, FirstColumn + column, FirstRow + row, FirstColumn + column, false); }
        }

        public IRange this[string address] { get { return Workbook.Resolve(Worksheet, address); } }

        /// <summary>The top-left cell's value: a double, string or bool, an error text such as "#DIV/0!", or null when empty.</summary>
        public object Value
        {
            get
            {
                var cell = Cell(FirstRow, FirstColumn, false);
                return cell == null ? null : Workbook.ValueOf(cell);
            }
            set
            {
                foreach (var cell in StyledCells()) Workbook.SetValue(cell, value);
                Workbook.CellsChanged();
                Workbook.OnValuesSet();
            }
        }

        /// <summary>The top-left cell as shown, through its number format.</summary>
        public string Text
        {
            get
            {
                var cell = Cell(FirstRow, FirstColumn, false);
                return cell == null ? "" : Workbook.TextOf(cell);
            }
        }

        public string NumberFormat
        {
            get { return StyleAt(FirstRow, FirstColumn).GetDataFormatString(); }
            set { SetStyleProperty(CellUtil.DATA_FORMAT, Workbook.Book.CreateDataFormat().GetFormat(value)); }
        }

        public IFont Font { get { return new Font(this); } }

        public bool Locked
        {
            get { return StyleAt(FirstRow, FirstColumn).IsLocked; }
            set { SetStyleProperty(CellUtil.LOCKED, value); }
        }

        internal HorizontalAlignment HorizontalAlignment
        {
            get { return StyleAt(FirstRow, FirstColumn).Alignment; }
            set { SetStyleProperty(CellUtil.ALIGNMENT, value); }
        }

        internal VerticalAlignment VerticalAlignment
        {
            get { return StyleAt(FirstRow, FirstColumn).VerticalAlignment; }
            set { SetStyleProperty(CellUtil.VERTICAL_ALIGNMENT, value); }
        }

        internal bool WrapText
        {
            get { return StyleAt(FirstRow, FirstColumn).WrapText; }
            set { SetStyleProperty(CellUtil.WRAP_TEXT, value); }
        }

        public string Address { get { return GetAddress(true, true, ReferenceStyle.A1); } }

        public IRange EntireRow { get { return new Range(Worksheet, FirstRow, 0, LastRow, Worksheet.MaxColumn, false); } }
        public IRange EntireColumn { get { return new Range(Worksheet, 0, FirstColumn, Worksheet.MaxRow, LastColumn, true); } }
        public IRange Rows { get { return new Range(Worksheet, FirstRow, FirstColumn, LastRow, LastColumn, false); } }
        public IRange Columns { get { return new Range(Worksheet, FirstRow, FirstColumn, LastRow, LastColumn, true); } }

        /// <summary>Hides or shows the range's rows, or its columns for Columns and EntireColumn.</summary>
        public bool Hidden
        {
            get
            {
                if (columns) return Sheet.IsColumnHidden(FirstColumn);
                var row = Sheet.GetRow(FirstRow);
                return row != null && row.ZeroHeight;
            }
            set
            {
                if (columns)
                    for (int column = FirstColumn; column <= LastColumn; column++) Sheet.SetColumnHidden(column, value);
                else
                    for (int index = FirstRow; index <= LastRow; index++)
                    {
                        var row = value ? CellUtil.GetRow(index, Sheet) : Sheet.GetRow(index);
                        if (row != null) row.ZeroHeight = value;
                    }
                Workbook.OnChanged();
            }
        }

        /// <summary>Width in characters of the default font, as Excel counts it.</summary>
        public double ColumnWidth
        {
            get { return Sheet.GetColumnWidth(FirstColumn) / 256; }
            set
            {
                for (int column = FirstColumn; column <= LastColumn; column++) Sheet.SetColumnWidth(column, Math.Round(value * 256));
                Workbook.OnChanged();
            }
        }

        public int RowCount { get { return LastRow - FirstRow + 1; } }
        public int ColumnCount { get { return LastColumn - FirstColumn + 1; } }
        public int Row { get { return FirstRow; } }
        public int Column { get { return FirstColumn; } }

        /// <summary>
        /// The referenceStyle argument is ignored, so the result is always an A1-style address such
        /// as "B3" or "$B$3:$D$5". SpreadsheetGear returns an R1C1-style address when
        /// ReferenceStyle.R1C1 is passed.
        /// </summary>
        public string GetAddress(bool rowAbsolute, bool columnAbsolute, ReferenceStyle referenceStyle)
        {
            var first = new CellReference(FirstRow, FirstColumn, rowAbsolute, columnAbsolute).FormatAsString();
            if (RowCount == 1 && ColumnCount == 1) return first;
            return first + ":" + new CellReference(LastRow, LastColumn, rowAbsolute, columnAbsolute).FormatAsString();
        }

        /// <summary>Each cell in turn, row by row.</summary>
        public IEnumerator GetEnumerator()
        {
            for (int row = FirstRow; row <= LastRow; row++)
                for (int column = FirstColumn; column <= LastColumn; column++)
                    yield return new Range(Worksheet, row, column, row, column, false);
        }
    }

    /// <summary>The font of a range: read from its top-left cell, written to every cell.</summary>
    internal class Font : IFont
    {
        readonly Range range;

        internal Font(Range range) { this.range = range; }

        NPOI.SS.UserModel.IFont First { get { return range.StyleAt(range.FirstRow, range.FirstColumn).GetFont(range.Worksheet.Workbook.Book); } }

        public string Name { get { return First.FontName; } set { Change(font => font.FontName = value); } }
        public double Size { get { return First.FontHeightInPoints; } set { Change(font => font.FontHeightInPoints = value); } }
        public bool Italic { get { return First.IsItalic; } set { Change(font => font.IsItalic = value); } }
        internal bool Bold { get { return First.IsBold; } set { Change(font => font.IsBold = value); } }

        /// <summary>Gives each cell the font it has with one change, reusing a matching font of the workbook.</summary>
        void Change(Action<FontDescription> change)
        {
            var book = range.Worksheet.Workbook.Book;
            foreach (var cell in range.StyledCells())
            {
                var wanted = new FontDescription(book.GetFontAt(cell.CellStyle.FontIndex));
                change(wanted);
                var font = book.FindFont(wanted.IsBold, wanted.Color, (short)Math.Round(wanted.FontHeightInPoints * 20), wanted.FontName,
                    wanted.IsItalic, wanted.IsStrikeout, wanted.TypeOffset, wanted.Underline);
                if (font == null)
                {
                    font = book.CreateFont();
                    wanted.CopyTo(font);
                }
                CellUtil.SetCellStyleProperty(cell, CellUtil.FONT, font.Index);
            }
            range.Worksheet.Workbook.OnChanged();
        }

        class FontDescription
        {
            public bool IsBold, IsItalic, IsStrikeout;
            public short Color;
            public double FontHeightInPoints;
            public string FontName;
            public FontSuperScript TypeOffset;
            public FontUnderlineType Underline;

            public FontDescription(NPOI.SS.UserModel.IFont font)
            {
                IsBold = font.IsBold; IsItalic = font.IsItalic; IsStrikeout = font.IsStrikeout; Color = font.Color;
                FontHeightInPoints = font.FontHeightInPoints; FontName = font.FontName; TypeOffset = font.TypeOffset; Underline = font.Underline;
            }

            public void CopyTo(NPOI.SS.UserModel.IFont font)
            {
                font.IsBold = IsBold; font.IsItalic = IsItalic; font.IsStrikeout = IsStrikeout; font.Color = Color;
                font.FontHeightInPoints = FontHeightInPoints; font.FontName = FontName; font.TypeOffset = TypeOffset; font.Underline = Underline;
            }
        }
    }
}
