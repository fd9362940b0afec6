// Stand-in for SpreadsheetGear's shapes (IShapes, SpreadsheetGear.Shapes.*) and SpreadsheetGear.Drawing.Image:
// the drawing objects of an NPOI sheet (HSSF patriarch or XSSF drawing), with their text and their
// position in points worked out from the cell anchors. Charts are not rendered: Image gives a blank
// picture of the shape's size.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using NPOI.DDF;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.XSSF.UserModel;

namespace SpreadsheetGear
{
    public interface IShapes
    {
        SpreadsheetGear.Shapes.IShape this[int index] { get; }
        SpreadsheetGear.Shapes.IShape this[string name] { get; }
        int Count { get; }
        SpreadsheetGear.Shapes.IShape AddTextBox(double left, double top, double width, double height);
    }

    internal class ShapeCollection : IShapes
    {
        readonly Worksheet worksheet;

        internal ShapeCollection(Worksheet worksheet) { this.worksheet = worksheet; }

        List<object> All()
        {
            var all = new List<object>();
            var drawing = worksheet.Sheet.DrawingPatriarch;
            if (drawing is HSSFPatriarch) all.AddRange(((HSSFPatriarch)drawing).Children);
            else if (drawing is XSSFDrawing) all.AddRange(((XSSFDrawing)drawing).GetShapes());
            return all;
        }

        public SpreadsheetGear.Shapes.IShape this[int index] { get { return new Shape(worksheet, All()[index]); } }

        /// <summary>The shape of that name, or null.</summary>
        public SpreadsheetGear.Shapes.IShape this[string name]
        {
            get
            {
                foreach (var shape in All())
                {
                    var found = new Shape(worksheet, shape);
                    if (string.Equals(found.Name, name, StringComparison.OrdinalIgnoreCase)) return found;
                }
                return null;
            }
        }

        public int Count { get { return All().Count; } }

        /// <summary>Adds an empty text box at the position and size given in points.</summary>
        public SpreadsheetGear.Shapes.IShape AddTextBox(double left, double top, double width, double height)
        {
            var sheet = worksheet.Sheet;
            var drawing = sheet.DrawingPatriarch ?? sheet.CreateDrawingPatriarch();
            var geometry = new Geometry(sheet);
            var from = geometry.Locate(left, top);
            var to = geometry.Locate(left + width, top + height);
            var anchor = drawing.CreateAnchor(from.Dx, from.Dy, to.Dx, to.Dy, from.Column, from.Row, to.Column, to.Row);
            object box = drawing is HSSFPatriarch ? (object)((HSSFPatriarch)drawing).CreateTextbox(anchor) : ((XSSFDrawing)drawing).CreateTextbox(anchor);
            worksheet.Workbook.OnChanged();
            return new Shape(worksheet, box);
        }
    }

    /// <summary>
    /// Converts between points and cell anchors. HSSF offsets count 1/1024 of the column's width and
    /// 1/256 of the row's height; XSSF offsets are EMUs (12700 to the point).
    /// </summary>
    internal class Geometry
    {
        internal struct Place { public int Column, Row, Dx, Dy; }

        readonly NPOI.SS.UserModel.ISheet sheet;
        readonly bool hssf;

        internal Geometry(NPOI.SS.UserModel.ISheet sheet)
        {
            this.sheet = sheet;
            hssf = sheet is HSSFSheet;
        }

        double ColumnPoints(int column) { return sheet.IsColumnHidden(column) ? 0 : sheet.GetColumnWidthInPixels(column) * 0.75; }

        double RowPoints(int index)
        {
            var row = sheet.GetRow(index);
            return row == null ? sheet.DefaultRowHeightInPoints : row.ZeroHeight ? 0 : row.HeightInPoints;
        }

        internal double Left(int column, int dx)
        {
            double points = 0;
            for (int c = 0; c < column; c++) points += ColumnPoints(c);
            return points + (hssf ? dx / 1024.0 * ColumnPoints(column) : dx / 12700.0);
        }

        internal double Top(int row, int dy)
        {
            double points = 0;
            for (int r = 0; r < row; r++) points += RowPoints(r);
            return points + (hssf ? dy / 256.0 * RowPoints(row) : dy / 12700.0);
        }

        internal Place Locate(double left, double top)
        {
            var place = new Place();
            while (ColumnPoints(place.Column) <= left && place.Column < 255) left -= ColumnPoints(place.Column++);
            while (RowPoints(place.Row) <= top && place.Row < 65535) top -= RowPoints(place.Row++);
            place.Dx = (int)Math.Round(hssf ? Math.Min(left / ColumnPoints(place.Column), 1) * 1023 : left * 12700);
            place.Dy = (int)Math.Round(hssf ? Math.Min(top / RowPoints(place.Row), 1) * 255 : top * 12700);
            return place;
        }
    }

    /// <summary>One drawing object: an NPOI HSSFShape or XSSFShape.</summary>
    internal class Shape : SpreadsheetGear.Shapes.IShape
    {
        internal readonly Worksheet Worksheet;
        internal readonly object Drawn;
        /// <summary>
        /// AutoSize is kept only on this wrapper object, and ShapeCollection builds a new Shape on
        /// every lookup, so a shape fetched again from the collection reads false and no longer
        /// refits its text. In SpreadsheetGear the setting belongs to the shape itself and stays
        /// after a new lookup.
        /// </summary>
        internal bool AutoSize;

        internal Shape(Worksheet worksheet, object drawn)
        {
            Worksheet = worksheet;
            Drawn = drawn;
        }

        internal string Name { get { return Drawn is HSSFShape ? ((HSSFShape)Drawn).ShapeName : ((XSSFShape)Drawn).ShapeName; } }

        IClientAnchor Anchor { get { return Drawn is HSSFShape ? (IClientAnchor)((HSSFShape)Drawn).Anchor : (IClientAnchor)((XSSFShape)Drawn).GetAnchor(); } }

        internal string Text
        {
            get
            {
                if (Drawn is HSSFSimpleShape) return ((HSSFSimpleShape)Drawn).String == null ? "" : ((HSSFSimpleShape)Drawn).String.String;
                return Drawn is XSSFSimpleShape ? ((XSSFSimpleShape)Drawn).Text : "";
            }
            set
            {
                if (Drawn is HSSFSimpleShape) ((HSSFSimpleShape)Drawn).String = new HSSFRichTextString(value);
                else ((XSSFSimpleShape)Drawn).SetText(value);
                if (AutoSize) FitText();
                Worksheet.Workbook.OnChanged();
            }
        }

        /// <summary>Makes the shape as high as its text needs at its width (Arial 10, Excel's default text box margins).</summary>
        internal void FitText()
        {
            using (var bitmap = new Bitmap(1, 1))
            using (var graphics = Graphics.FromImage(bitmap))
            using (var font = new System.Drawing.Font("Arial", 10f, GraphicsUnit.Point))
            {
                graphics.PageUnit = GraphicsUnit.Point;
                var size = graphics.MeasureString(Text.Length == 0 ? " " : Text, font, (int)Math.Max(Width - 14.4, 1));
                Height = size.Height + 7.2;
            }
        }

        public SpreadsheetGear.Shapes.ITextFrame TextFrame { get { return new TextFrame(this); } }

        double TopPoints { get { return new Geometry(Worksheet.Sheet).Top(Anchor.Row1, Anchor.Dy1); } }
        double LeftPoints { get { return new Geometry(Worksheet.Sheet).Left(Anchor.Col1, Anchor.Dx1); } }

        public double Height
        {
            get { return new Geometry(Worksheet.Sheet).Top(Anchor.Row2, Anchor.Dy2) - TopPoints; }
            set { MoveCorner(LeftPoints + Width, TopPoints + value); }
        }

        public double Width
        {
            get { return new Geometry(Worksheet.Sheet).Left(Anchor.Col2, Anchor.Dx2) - LeftPoints; }
            set { MoveCorner(LeftPoints + value, TopPoints + Height); }
        }

        /// <summary>Moves the shape up or down, keeping its size.</summary>
        public double Top
        {
            get { return TopPoints; }
            set
            {
                double height = Height, width = Width, left = LeftPoints;
                var place = new Geometry(Worksheet.Sheet).Locate(left, value);
                var anchor = Anchor;
                anchor.Row1 = place.Row;
                anchor.Dy1 = place.Dy;
                MoveCorner(left + width, value + height);
            }
        }

        void MoveCorner(double right, double bottom)
        {
            var place = new Geometry(Worksheet.Sheet).Locate(right, bottom);
            var anchor = Anchor;
            anchor.Col2 = place.Column;
            anchor.Dx2 = place.Dx;
            anchor.Row2 = place.Row;
            anchor.Dy2 = place.Dy;
            Worksheet.Workbook.OnChanged();
        }

        /// <summary>
        /// In .xls files the hidden flag is bit 1 of the shape's group-shape boolean properties (0x03BF),
        /// with its "use" bit 17; NPOI reaches the property record only from inside HSSFShape.
        /// </summary>
        public bool Visible
        {
            // Only .xls shapes carry the hidden flag here. For an .xlsx shape, GroupShapeFlags
            // gives 0, so the getter always gives true, and the setter returns at once because
            // OptionsRecord is null. SpreadsheetGear hides and shows shapes in either file format.
            get { return (GroupShapeFlags() & 0x2) == 0; }
            set
            {
                var options = OptionsRecord();
                if (options == null) return;
                int flags = GroupShapeFlags() | 0x20000;
                options.SetEscherProperty(new EscherBoolProperty(EscherProperties.GROUPSHAPE__PRINT, value ? flags & ~0x2 : flags | 0x2));
                Worksheet.Workbook.OnChanged();
            }
        }

        EscherOptRecord OptionsRecord()
        {
            if (!(Drawn is HSSFShape)) return null;
            var method = typeof(HSSFShape).GetMethod("GetOptRecord", BindingFlags.Instance | BindingFlags.NonPublic);
            return (EscherOptRecord)method.Invoke(Drawn, null);
        }

        int GroupShapeFlags()
        {
            var options = OptionsRecord();
            var property = options == null ? null : options.Lookup(EscherProperties.GROUPSHAPE__PRINT) as EscherSimpleProperty;
            return property == null ? 0 : property.PropertyValue;
        }

        /// <summary>The view draws no shapes, so there is no shape selection to change.</summary>
        public void Select(bool replace = true) { }
    }

    internal class TextFrame : SpreadsheetGear.Shapes.ITextFrame
    {
        readonly Shape shape;

        internal TextFrame(Shape shape) { this.shape = shape; }

        public SpreadsheetGear.Shapes.ICharacters Characters { get { return new Characters(shape); } }

        /// <summary>While set, the shape's height follows its text.</summary>
        public bool AutoSize
        {
            get { return shape.AutoSize; }
            set
            {
                shape.AutoSize = value;
                if (value) shape.FitText();
            }
        }

        public HAlign HorizontalAlignment
        {
            // The getter always gives Left, whatever the shape holds. The setter makes the text
            // left-aligned whatever value is passed, and for other shapes it does nothing.
            // SpreadsheetGear reads back the shape's real alignment and applies the alignment
            // given.
            get { return HAlign.Left; }
            set
            {
                if (shape.Drawn is HSSFTextbox) ((HSSFTextbox)shape.Drawn).HorizontalAlignment = NPOI.HSSF.Record.HorizontalTextAlignment.Left;
                else if (shape.Drawn is XSSFSimpleShape)
                    foreach (var paragraph in ((XSSFSimpleShape)shape.Drawn).TextParagraphs) paragraph.TextAlign = NPOI.XSSF.UserModel.TextAlign.LEFT;
            }
        }
    }

    internal class Characters : SpreadsheetGear.Shapes.ICharacters
    {
        readonly Shape shape;

        internal Characters(Shape shape) { this.shape = shape; }

        public string Text { get { return shape.Text; } set { shape.Text = value; } }
    }
}

namespace SpreadsheetGear.Shapes
{
    public interface ICharacters { string Text { get; set; } }
    public interface ITextFrame { ICharacters Characters { get; } bool AutoSize { get; set; } SpreadsheetGear.HAlign HorizontalAlignment { get; set; } }
    public interface IShape
    {
        ITextFrame TextFrame { get; }
        double Height { get; set; }
        double Width { get; set; }
        double Top { get; set; }
        bool Visible { get; set; }
        void Select(bool replace = true);
    }
}

namespace SpreadsheetGear.Drawing
{
    /// <summary>A picture of a shape: blank, framed, with the shape's text, at the shape's size (96 dpi).</summary>
    public class Image
    {
        readonly SpreadsheetGear.Shape shape;

        public Image(SpreadsheetGear.Shapes.IShape shape) { this.shape = (SpreadsheetGear.Shape)shape; }

        public Bitmap GetBitmap()
        {
            var bitmap = new Bitmap(Math.Max(1, (int)(shape.Width * 96 / 72)), Math.Max(1, (int)(shape.Height * 96 / 72)));
            using (var graphics = Graphics.FromImage(bitmap))
            using (var font = new System.Drawing.Font("Arial", 10f, GraphicsUnit.Point))
            {
                graphics.Clear(Color.White);
                graphics.DrawRectangle(Pens.Gray, 0, 0, bitmap.Width - 1, bitmap.Height - 1);
                graphics.DrawString(shape.Text, font, Brushes.Black, new RectangleF(4, 4, bitmap.Width - 8, bitmap.Height - 8));
            }
            return bitmap;
        }
    }
}
