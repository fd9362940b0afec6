// Stand-in for the page layout and printing of the SubSystems TE control ("Tern"): breaks the
// document into pages (for the page, line and section queries and the table of contents) and
// prints or previews them through a PrintDocument, with each section's paper, margins,
// orientation, headers and footers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;

namespace SubSystems.TE
{
    /// <summary>
    /// Lays a document's paragraphs out into pages of placed text, picture and rule items, measured
    /// in points (twips divided by 20), and draws those pages for printing or preview. Paginate
    /// walks the paragraphs once: a page or section break starts a new page unless it is the last
    /// paragraph, and a line that would pass the bottom margin starts one too. Headers and footers
    /// are laid out again each time a page is drawn, so their page number field can show that
    /// page's number. Print paginates first, then draws one page per PrintPage event, using a
    /// counter that the print event handlers share and that BeginPrint resets to zero.
    /// QueryPageSettings takes orientation and paper size from each page's section. With preview
    /// asked for and no printer installed, the pages are drawn to bitmaps and shown in a plain form
    /// instead, and a demo flag adds a watermark to each page.
    /// </summary>
    internal class TerDraw
    {
        public string Text;            // null for a picture or a rule
        public Font Font;
        public Color Color, Back;
        public Image Image;
        public RectangleF Rect;        // points from the page's top left corner
        public bool Rule;
    }

    internal class TerPage
    {
        public int FirstLine, Section;
        public SizeF Size;             // points
        public List<TerDraw> Items = new List<TerDraw>();
    }

    internal static class TerLayout
    {
        static readonly Graphics measure = Graphics.FromImage(new Bitmap(1, 1));
        static readonly StringFormat format = MakeFormat();
        static readonly Dictionary<string, float> widths = new Dictionary<string, float>();

        static StringFormat MakeFormat()
        {
            var f = (StringFormat)StringFormat.GenericTypographic.Clone();
            f.FormatFlags |= StringFormatFlags.MeasureTrailingSpaces | StringFormatFlags.NoWrap;
            return f;
        }

        static float Width(string s, Font font)
        {
            string key = font.Name + "|" + font.Size + "|" + (int)font.Style + "|" + s;
            float w;
            if (!widths.TryGetValue(key, out w))
            {
                // measured in pixels and turned into points (libgdiplus measures in pixels whatever the unit)
                w = measure.MeasureString(s, font, PointF.Empty, format).Width * 72f / measure.DpiX;
                if (widths.Count > 50000) widths.Clear();
                widths[key] = w;
            }
            return w;
        }

        static float Height(Font font) { return font.GetHeight(measure) * 72f / measure.DpiY; }

        class Piece { public string Text; public CharFmt Fmt; public Picture Pic; public bool Tab; }

        public static List<TerPage> Paginate(TerDocument doc)
        {
            var pages = new List<TerPage>();
            int sect = 0;
            var s = doc.Sections[0];
            var page = NewPage(pages, s, 0, 0);
            float y = s.MarginTop / 20f;
            int number = 0;
            for (int i = 0; i < doc.Paras.Count; i++)
            {
                var p = doc.Paras[i];
                if (p.IsPageBreak || p.IsSectionBreak)
                {
                    if (p.IsSectionBreak) { sect = Math.Min(sect + 1, doc.Sections.Count - 1); s = doc.Sections[sect]; }
                    if (i + 1 < doc.Paras.Count)
                    {
                        page = NewPage(pages, s, i + 1, sect);
                        y = s.MarginTop / 20f;
                    }
                    continue;
                }
                number = p.Fmt.Bullet == 2 ? (i > 0 && doc.Paras[i - 1].Fmt.Bullet == 2 ? number + 1 : p.Fmt.NumStart) : 0;
                float bottom = page.Size.Height - s.MarginBottom / 20f;
                foreach (var line in LayoutPara(doc, p, s.MarginLeft / 20f, page.Size.Width - s.MarginRight / 20f, number, null))
                {
                    if (y + line.Height > bottom && page.Items.Count > 0)
                    {
                        page = NewPage(pages, s, i, sect);
                        y = s.MarginTop / 20f;
                    }
                    foreach (var d in line.Items) { d.Rect.Offset(0, y); page.Items.Add(d); }
                    y += line.Height;
                }
            }
            return pages;
        }

        static TerPage NewPage(List<TerPage> pages, Section s, int firstLine, int sect)
        {
            var p = new TerPage { FirstLine = firstLine, Section = sect, Size = new SizeF(s.PageWidth / 20f, s.PageHeight / 20f) };
            pages.Add(p);
            return p;
        }

        class Line { public float Height; public List<TerDraw> Items = new List<TerDraw>(); }

        // lays a paragraph out between left and right (points); items are placed relative to the paragraph top
        static List<Line> LayoutPara(TerDocument doc, Para p, float left, float right, int number, string pageNumber)
        {
            var f = p.Fmt;
            float indent = left + f.Left / 20f;
            float width = right - f.Right / 20f;
            var pieces = new List<Piece>();
            foreach (var r in p.Runs)
            {
                int start = 0;
                for (int k = 0; k <= r.Text.Length; k++)
                {
                    bool end = k == r.Text.Length;
                    char c = end ? ' ' : r.Text[k];
                    bool special = !end && (c == '\t' || TerDocument.IsPictureChar(c) || c == TerDocument.PageNumber);
                    if (end || special || (c == ' ' && k + 1 < r.Text.Length && r.Text[k + 1] != ' '))
                    {
                        int stop = end || special ? k : k + 1;
                        if (stop > start) pieces.Add(new Piece { Text = r.Text.Substring(start, stop - start), Fmt = r.Fmt });
                        if (special)
                        {
                            Picture pic;
                            if (c == '\t') pieces.Add(new Piece { Tab = true, Fmt = r.Fmt });
                            else if (c == TerDocument.PageNumber) pieces.Add(new Piece { Text = pageNumber ?? "1", Fmt = r.Fmt });
                            else if (doc.Pictures.TryGetValue(c, out pic)) pieces.Add(new Piece { Pic = pic, Fmt = r.Fmt });
                        }
                        start = special ? k + 1 : stop;
                    }
                }
            }
            var lines = new List<Line>();
            var line = new Line();
            float x = indent + f.First / 20f;
            float lineHeight = Height(tc.MakeFont(p.FmtAt(0) ?? doc.DefaultChar));
            TerDraw bullet = null;
            if (f.Bullet != 0)
            {
                var bf = tc.MakeFont(p.FmtAt(0) ?? doc.DefaultChar);
                bullet = new TerDraw { Text = f.Bullet == 1 ? "\u2022" : number + ".", Font = bf, Color = Color.Black, Rect = new RectangleF(indent - 18, 0, 18, Height(bf)) };
                line.Items.Add(bullet);
            }
            Action finish = () =>
            {
                float used = line.Items.Where(d => d != bullet).Select(d => d.Rect.Right).DefaultIfEmpty(x).Max();
                float shift = f.Align == ParaFmt.AlignCenter ? (width - used) / 2 : f.Align == ParaFmt.AlignRight ? width - used : 0;
                float h = Math.Max(lineHeight, line.Items.Select(d => d.Rect.Height).DefaultIfEmpty(0).Max());
                if (f.LineSpacing > 0) h = Math.Max(h, f.LineSpacing / 20f);
                foreach (var d in line.Items)
                {
                    if (shift > 0 && d != bullet) d.Rect.Offset(shift, 0);
                    d.Rect.Offset(0, h - d.Rect.Height);
                }
                line.Height = h;
                lines.Add(line);
                line = new Line();
                x = indent;
            };
            foreach (var piece in pieces)
            {
                if (piece.Tab)
                {
                    x = indent + ((int)((x - indent) / 36f) + 1) * 36f;
                    if (x > width) { finish(); }
                    continue;
                }
                if (piece.Pic != null)
                {
                    float w = piece.Pic.WidthTwips / 20f, h = piece.Pic.HeightTwips / 20f;
                    if (w > width - indent) { h = h * (width - indent) / w; w = width - indent; }
                    if (x + w > width && line.Items.Count > 0) finish();
                    line.Items.Add(new TerDraw { Image = piece.Pic.Image, Rect = new RectangleF(x, 0, w, h) });
                    x += w;
                    continue;
                }
                var font = tc.MakeFont(piece.Fmt);
                float pw = Width(piece.Text, font);
                if (x + Width(piece.Text.TrimEnd(), font) > width && line.Items.Count > 0 && x > indent) finish();
                line.Items.Add(new TerDraw { Text = piece.Text, Font = font, Color = piece.Fmt.Color.IsEmpty ? Color.Black : piece.Fmt.Color, Back = piece.Fmt.Back, Rect = new RectangleF(x, 0, pw, Height(font)) });
                x += pw;
                lineHeight = Math.Max(lineHeight, Height(font));
            }
            if (line.Items.Count > 0 || lines.Count == 0) finish();
            lines[0].Height += f.Before / 20f;
            foreach (var d in lines[0].Items) d.Rect.Offset(0, f.Before / 20f);
            lines[lines.Count - 1].Height += f.After / 20f;
            if (f.BorderTop) lines[0].Items.Add(new TerDraw { Rule = true, Rect = new RectangleF(indent, 0, width - indent, 0) });
            if (f.BorderBottom)
            {
                var last = lines[lines.Count - 1];
                last.Items.Add(new TerDraw { Rule = true, Rect = new RectangleF(indent, last.Height + 2, width - indent, 0) });
                last.Height += 4;
            }
            return lines;
        }

        // header at its distance from the top, footer ending at its distance from the bottom
        static void DrawHeaderFooter(Graphics g, TerDocument doc, TerPage page, int index)
        {
            var s = doc.Sections[page.Section];
            foreach (bool header in new[] { true, false })
            {
                var paras = header ? s.Header : s.Footer;
                if (paras.Count == 0) continue;
                var lines = paras.SelectMany(p => LayoutPara(doc, p, s.MarginLeft / 20f, page.Size.Width - s.MarginRight / 20f, 0, (index + 1).ToString())).ToList();
                float total = lines.Sum(l => l.Height);
                float y = header ? s.HeaderDist / 20f : page.Size.Height - s.FooterDist / 20f - total;
                foreach (var l in lines)
                {
                    foreach (var d in l.Items) { var c = d.Rect; c.Offset(0, y); DrawItem(g, d, c); }
                    y += l.Height;
                }
            }
        }

        static void DrawItem(Graphics g, TerDraw d, RectangleF r)
        {
            if (d.Rule) { using (var pen = new Pen(Color.Black, 0.5f)) g.DrawLine(pen, r.Left, r.Top, r.Right, r.Top); return; }
            if (d.Image != null) { g.DrawImage(d.Image, r); return; }
            if (d.Text == null) return;
            if (!d.Back.IsEmpty) using (var b = new SolidBrush(d.Back)) g.FillRectangle(b, r);
            // drawn at the origin of a moved page: libgdiplus misplaces text drawn at a point in point units
            var state = g.Save();
            g.TranslateTransform(r.X, r.Y);
            using (var brush = new SolidBrush(d.Color)) g.DrawString(d.Text, d.Font, brush, 0, 0, format);
            g.Restore(state);
        }

        public static bool Print(TerDocument doc, PrinterSettings printer, PageSettings pageSettings, bool dialog, bool preview, bool demo)
        {
            var pages = Paginate(doc);
            int next = 0;
            using (var pd = new PrintDocument())
            {
                if (printer != null) pd.PrinterSettings = printer;
                if (pageSettings != null) pd.DefaultPageSettings = pageSettings;
                pd.BeginPrint += (s, e) => next = 0;
                pd.QueryPageSettings += (s, e) =>
                {
                    if (next >= pages.Count) return;
                    var sect = doc.Sections[pages[next].Section];
                    e.PageSettings.Landscape = sect.Landscape;
                    e.PageSettings.PaperSize = new PaperSize("Custom", (int)(Math.Min(sect.PaperWidth, sect.PaperHeight) / 14.4), (int)(Math.Max(sect.PaperWidth, sect.PaperHeight) / 14.4));
                };
                pd.PrintPage += (s, e) =>
                {
                    var g = e.Graphics;
                    g.PageUnit = GraphicsUnit.Point;
                    if (!preview) g.TranslateTransform(-e.PageSettings.HardMarginX * 0.72f, -e.PageSettings.HardMarginY * 0.72f);
                    if (next < pages.Count) DrawPage(g, doc, pages, next, demo);
                    next++;
                    e.HasMorePages = next < pages.Count;
                };
                if (preview && PrinterSettings.InstalledPrinters.Count == 0) { ShowPages(doc, pages, demo); return true; }
                if (preview)
                {
                    using (var dlg = new PrintPreviewDialog { Document = pd, Width = 800, Height = 900 }) dlg.ShowDialog();
                    return true;
                }
                if (dialog)
                {
                    using (var dlg = new PrintDialog { Document = pd, UseEXDialog = true })
                        if (dlg.ShowDialog() != DialogResult.OK) return false;
                }
                pd.Print();
                return true;
            }
        }

        static void DrawPage(Graphics g, TerDocument doc, List<TerPage> pages, int index, bool demo)
        {
            var page = pages[index];
            foreach (var d in page.Items) DrawItem(g, d, d.Rect);
            DrawHeaderFooter(g, doc, page, index);
            if (demo) DrawWatermark(g, page.Size);
        }

        // the preview where no printer is installed: the pages drawn as pictures
        static void ShowPages(TerDocument doc, List<TerPage> pages, bool demo)
        {
            using (var form = new Form { Text = "Print Preview", Width = 860, Height = 900, StartPosition = FormStartPosition.CenterScreen })
            {
                var panel = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, BackColor = Color.Gray, FlowDirection = FlowDirection.TopDown, WrapContents = false };
                form.Controls.Add(panel);
                for (int i = 0; i < pages.Count; i++)
                {
                    var size = pages[i].Size;
                    var bmp = new Bitmap((int)(size.Width * 96 / 72), (int)(size.Height * 96 / 72));
                    bmp.SetResolution(96, 96);
                    using (var g = Graphics.FromImage(bmp))
                    {
                        g.Clear(Color.White);
                        g.PageUnit = GraphicsUnit.Point;
                        DrawPage(g, doc, pages, i, demo);
                    }
                    panel.Controls.Add(new PictureBox { Image = bmp, Size = bmp.Size, Margin = new Padding(10) });
                }
                form.ShowDialog();
                foreach (Control c in panel.Controls) ((PictureBox)c).Image.Dispose();
            }
        }

        static void DrawWatermark(Graphics g, SizeF size)
        {
            var state = g.Save();
            g.TranslateTransform(size.Width / 2, size.Height / 2);
            g.RotateTransform(-45);
            using (var font = new Font(FontFamily.GenericSansSerif, 72, FontStyle.Bold))
            using (var brush = new SolidBrush(Color.FromArgb(60, Color.Gray)))
            {
                var sz = g.MeasureString("DEMO", font);
                g.TranslateTransform(-sz.Width / 2, -sz.Height / 2);
                g.DrawString("DEMO", font, brush, 0, 0);
            }
            g.Restore(state);
        }
    }
}
