// Stand-in for SpreadsheetGear.Windows.Forms.FormulaBar and RangeExplorer. The formula bar shows the active
// cell's address and entry (a formula with its "=") of a WorkbookView and enters what is typed there; the
// range explorer is a plain dialog for the font, alignment and number format of the view's selection.
using System;
using System.Drawing;
using System.Windows.Forms;
using NPOI.SS.UserModel;
using HorizontalAlignment = NPOI.SS.UserModel.HorizontalAlignment;

namespace SpreadsheetGear.Windows.Forms
{
    public class FormulaBar : Control
    {
        readonly Label address = new Label { Dock = DockStyle.Left, Width = 70, TextAlign = ContentAlignment.MiddleCenter, BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle };
        readonly TextBox entry = new TextBox { Dock = DockStyle.Fill };
        WorkbookView workbookView;

        public FormulaBar()
        {
            Height = entry.PreferredHeight;
            Controls.Add(entry);
            Controls.Add(address);
            entry.KeyDown += EntryKeyDown;
        }

        /// <summary>The view it follows; when not set, the first WorkbookView on the same form.</summary>
        public WorkbookView WorkbookView
        {
            get { return workbookView; }
            set
            {
                if (workbookView != null) workbookView.DisplayChanged -= ViewChanged;
                workbookView = value;
                if (workbookView != null) workbookView.DisplayChanged += ViewChanged;
                ShowActiveCell();
            }
        }

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            if (workbookView == null && FindForm() != null) WorkbookView = FindView(FindForm());
        }

        protected override void OnVisibleChanged(EventArgs e)
        {
            base.OnVisibleChanged(e);
            if (workbookView == null && FindForm() != null) WorkbookView = FindView(FindForm());
        }

        static WorkbookView FindView(Control parent)
        {
            foreach (Control control in parent.Controls)
            {
                var found = control as WorkbookView ?? FindView(control);
                if (found != null) return found;
            }
            return null;
        }

        void ViewChanged(object sender, EventArgs e) { ShowActiveCell(); }

        void ShowActiveCell()
        {
            var cell = workbookView == null ? null : (Range)workbookView.ActiveCell;
            address.Text = cell == null ? "" : cell.GetAddress(false, false, ReferenceStyle.A1);
            entry.Text = cell == null ? "" : cell.Worksheet.Workbook.EntryOf(cell.Cell(cell.Row, cell.Column, false));
            entry.ReadOnly = cell == null || (cell.Worksheet.Sheet.Protect && cell.Locked);
        }

        void EntryKeyDown(object sender, KeyEventArgs e)
        {
            var cell = workbookView == null ? null : (Range)workbookView.ActiveCell;
            if (cell == null) return;
            if (e.KeyCode == Keys.Enter && !entry.ReadOnly)
            {
                workbookView.ApplyEntries(new System.Collections.Generic.List<CellEdit> { new CellEdit(cell.Worksheet, cell.Row, cell.Column, null, entry.Text) });
                workbookView.Focus();
            }
            else if (e.KeyCode == Keys.Escape) ShowActiveCell();
            else return;
            e.Handled = e.SuppressKeyPress = true;
        }
    }

    /// <summary>
    /// Formats the selection of the set's view: font (Font), alignment (Alignment) and, for any other
    /// category bit, number format. Only what the user changes is applied.
    /// </summary>
    public class RangeExplorer : Form
    {
        static readonly string[] NumberFormats = { "General", "0", "0.00", "#,##0", "#,##0.00", "0%", "0.00%", "d/mm/yyyy", "@" };
        readonly WorkbookView view;
        readonly Range selection;
        readonly ComboBox fontName = new ComboBox { Width = 160 }, horizontal = new ComboBox { Width = 120, DropDownStyle = ComboBoxStyle.DropDownList },
            vertical = new ComboBox { Width = 120, DropDownStyle = ComboBoxStyle.DropDownList }, numberFormat = new ComboBox { Width = 160 };
        readonly NumericUpDown fontSize = new NumericUpDown { Minimum = 1, Maximum = 409, DecimalPlaces = 1, Width = 60 };
        readonly CheckBox bold = new CheckBox { Text = "Bold", AutoSize = true }, italic = new CheckBox { Text = "Italic", AutoSize = true },
            wrap = new CheckBox { Text = "Wrap text", AutoSize = true };
        readonly Font font;
        readonly string initialFontName, initialNumberFormat;
        readonly decimal initialSize;
        readonly bool initialBold, initialItalic, initialWrap;
        readonly HorizontalAlignment initialHorizontal;
        readonly VerticalAlignment initialVertical;

        public RangeExplorer(IWorkbookSet workbookSet, RangeExplorerCategoryFlags flags)
        {
            view = ((WorkbookSet)workbookSet).View;
            selection = view.Sheet.Window.Selection;
            font = (Font)selection.Font;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            AutoSize = true;
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            var layout = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, AutoSize = true, Dock = DockStyle.Fill, Padding = new Padding(8) };
            Controls.Add(layout);

            initialFontName = font.Name;
            initialSize = (decimal)font.Size;
            initialBold = font.Bold;
            initialItalic = font.Italic;
            initialHorizontal = selection.HorizontalAlignment;
            initialVertical = selection.VerticalAlignment;
            initialWrap = selection.WrapText;
            initialNumberFormat = selection.NumberFormat;

            if ((flags & RangeExplorerCategoryFlags.Font) != 0)
            {
                foreach (var family in System.Drawing.FontFamily.Families) fontName.Items.Add(family.Name);
                fontName.Text = initialFontName;
                fontSize.Value = Math.Max(fontSize.Minimum, initialSize);
                bold.Checked = initialBold;
                italic.Checked = initialItalic;
                layout.Controls.Add(Group("Font", fontName, fontSize, bold, italic));
            }
            if ((flags & RangeExplorerCategoryFlags.Alignment) != 0)
            {
                horizontal.Items.AddRange(new object[] { HorizontalAlignment.General, HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right, HorizontalAlignment.Justify });
                vertical.Items.AddRange(new object[] { VerticalAlignment.Top, VerticalAlignment.Center, VerticalAlignment.Bottom });
                horizontal.SelectedItem = initialHorizontal;
                vertical.SelectedItem = initialVertical;
                wrap.Checked = initialWrap;
                layout.Controls.Add(Group("Alignment", horizontal, vertical, wrap));
            }
            if ((flags & ~(RangeExplorerCategoryFlags.Font | RangeExplorerCategoryFlags.Alignment)) != 0)
            {
                numberFormat.Items.AddRange(NumberFormats);
                numberFormat.Text = initialNumberFormat;
                layout.Controls.Add(Group("Number format", numberFormat));
            }
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
            var buttons = new FlowLayoutPanel { AutoSize = true };
            buttons.Controls.Add(ok);
            buttons.Controls.Add(cancel);
            layout.Controls.Add(buttons);
            AcceptButton = ok;
            CancelButton = cancel;
        }

        static GroupBox Group(string title, params Control[] controls)
        {
            var group = new GroupBox { Text = title, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink };
            var flow = new FlowLayoutPanel { AutoSize = true, Dock = DockStyle.Fill, WrapContents = false };
            flow.Controls.AddRange(controls);
            group.Controls.Add(flow);
            return group;
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
            if (DialogResult != DialogResult.OK) return;
            if (fontName.Parent != null)
            {
                if (fontName.Text.Length > 0 && fontName.Text != initialFontName) font.Name = fontName.Text;
                if (fontSize.Value != initialSize) font.Size = (double)fontSize.Value;
                if (bold.Checked != initialBold) font.Bold = bold.Checked;
                if (italic.Checked != initialItalic) font.Italic = italic.Checked;
            }
            if (horizontal.Parent != null)
            {
                if ((HorizontalAlignment)horizontal.SelectedItem != initialHorizontal) selection.HorizontalAlignment = (HorizontalAlignment)horizontal.SelectedItem;
                if (vertical.SelectedItem != null && (VerticalAlignment)vertical.SelectedItem != initialVertical) selection.VerticalAlignment = (VerticalAlignment)vertical.SelectedItem;
                if (wrap.Checked != initialWrap) selection.WrapText = wrap.Checked;
            }
            if (numberFormat.Parent != null && numberFormat.Text.Length > 0 && numberFormat.Text != initialNumberFormat) selection.NumberFormat = numberFormat.Text;
            view.AfterEdit();
        }
    }
}
