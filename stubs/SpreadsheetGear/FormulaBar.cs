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
        readonly CheckBox bold = new CheckBox { Text = "Bold", Width = 80 }, italic = new CheckBox { Text = "Italic", Width = 80 },
            wrap = new CheckBox { Text = "Wrap text", Width = 120 };
        readonly Font font;
        readonly string initialFontName, initialNumberFormat;
        readonly decimal initialSize;
        readonly bool initialBold, initialItalic, initialWrap;
        readonly HorizontalAlignment initialHorizontal;
        readonly VerticalAlignment initialVertical;
        int nextTop = 12;

        public RangeExplorer(IWorkbookSet workbookSet, RangeExplorerCategoryFlags flags)
        {
            view = ((WorkbookSet)workbookSet).View;
            selection = view.Sheet.Window.Selection;
            font = (Font)selection.Font;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;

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
                AddRow("Font:", fontName, fontSize);
                AddRow("", bold, italic);
            }
            if ((flags & RangeExplorerCategoryFlags.Alignment) != 0)
            {
                horizontal.Items.AddRange(new object[] { HorizontalAlignment.General, HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right, HorizontalAlignment.Justify });
                vertical.Items.AddRange(new object[] { VerticalAlignment.Top, VerticalAlignment.Center, VerticalAlignment.Bottom });
                horizontal.SelectedItem = initialHorizontal;
                vertical.SelectedItem = initialVertical;
                wrap.Checked = initialWrap;
                AddRow("Horizontal:", horizontal);
                AddRow("Vertical:", vertical);
                AddRow("", wrap);
            }
            if ((flags & ~(RangeExplorerCategoryFlags.Font | RangeExplorerCategoryFlags.Alignment)) != 0)
            {
                numberFormat.Items.AddRange(NumberFormats);
                numberFormat.Text = initialNumberFormat;
                AddRow("Number format:", numberFormat);
            }
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel };
            AddRow("", ok, cancel);
            AcceptButton = ok;
            CancelButton = cancel;
            ClientSize = new Size(360, nextTop + 4);
        }

        /// <summary>Lays out a label and its controls as the next line of the dialog.</summary>
        void AddRow(string label, params Control[] controls)
        {
            Controls.Add(new Label { Text = label, Left = 12, Top = nextTop + 4, Width = 96 });
            int left = 112;
            foreach (var control in controls)
            {
                control.Left = left;
                control.Top = nextTop;
                Controls.Add(control);
                left += control.Width + 8;
            }
            nextTop += 32;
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
