// Stand-in for the document model inside the SubSystems TE rich text control ("Tern"): paragraphs of
// formatted runs, sections with page size, margins, orientation, headers and footers, named styles
// and embedded pictures. The Tern control edits this model; RTF, HTML, printing and the on-screen
// RichTextBox are all made from it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text;

namespace SubSystems.TE
{
    internal class CharFmt
    {
        public string Font = "Arial";
        public float Size = 10;
        public bool Bold, Italic, Underline, Strike;
        public Color Color = Color.Empty;      // Empty = automatic (black)
        public Color Back = Color.Empty;       // Empty = no highlight

        public CharFmt Clone() { return (CharFmt)MemberwiseClone(); }

        public bool SameAs(CharFmt o)
        {
            return o != null && string.Equals(Font, o.Font, StringComparison.OrdinalIgnoreCase) && Size == o.Size && Bold == o.Bold
                && Italic == o.Italic && Underline == o.Underline && Strike == o.Strike && Color.ToArgb() == o.Color.ToArgb()
                && Color.IsEmpty == o.Color.IsEmpty && Back.ToArgb() == o.Back.ToArgb() && Back.IsEmpty == o.Back.IsEmpty;
        }

        // style bits as the code sums them: underline 1, bold 2, italic 4, strike 8
        public int StyleBits
        {
            get { return (Underline ? 1 : 0) | (Bold ? 2 : 0) | (Italic ? 4 : 0) | (Strike ? 8 : 0); }
        }

        public FontStyle FontStyle
        {
            get
            {
                return (Bold ? FontStyle.Bold : 0) | (Italic ? FontStyle.Italic : 0)
                    | (Underline ? FontStyle.Underline : 0) | (Strike ? FontStyle.Strikeout : 0);
            }
        }
    }

    internal class ParaFmt
    {
        public const int AlignLeft = 0, AlignCenter = 1, AlignRight = 2, AlignJustify = 3;
        public int Align;
        public int Left, Right, First;                 // twips
        public int Before, After, Between, LineSpacing; // twips / as given
        public int Style;                               // index into TerDocument.Styles
        public int Bullet;                              // 0 none, 1 bullet, 2 numbered
        public int NumStart = 1, NumLevel = 1, NumType;
        public bool BorderTop, BorderBottom, Box;      // Box: framed on all sides

        public ParaFmt Clone() { return (ParaFmt)MemberwiseClone(); }
    }

    internal class Run
    {
        public string Text;
        public CharFmt Fmt;
        public Run(string text, CharFmt fmt) { Text = text; Fmt = fmt; }
    }

    internal class Para
    {
        public List<Run> Runs = new List<Run>();
        public ParaFmt Fmt = new ParaFmt();

        public string Text
        {
            get
            {
                if (Runs.Count == 1) return Runs[0].Text;
                var sb = new StringBuilder();
                foreach (var r in Runs) sb.Append(r.Text);
                return sb.ToString();
            }
        }

        public int Length { get { int n = 0; foreach (var r in Runs) n += r.Text.Length; return n; } }
        public bool IsPageBreak { get { return Text == TerDocument.PageBreak.ToString(); } }
        public bool IsSectionBreak { get { return Text == TerDocument.SectionBreak.ToString(); } }

        public Para Clone()
        {
            var p = new Para { Fmt = Fmt.Clone() };
            foreach (var r in Runs) p.Runs.Add(new Run(r.Text, r.Fmt.Clone()));
            return p;
        }

        // the character format at an offset (the run holding the character before it, else after it)
        public CharFmt FmtAt(int offset)
        {
            int pos = 0;
            Run last = null;
            foreach (var r in Runs)
            {
                if (r.Text.Length == 0) { last = last ?? r; continue; }
                if (offset > pos && offset <= pos + r.Text.Length) return r.Fmt;
                if (offset == 0 && pos == 0) return r.Fmt;
                pos += r.Text.Length;
                last = r;
            }
            return last != null ? last.Fmt : null;
        }

        // splits runs so that a run boundary falls at offset; returns the index of the first run at/after offset
        public int SplitAt(int offset)
        {
            int pos = 0;
            for (int i = 0; i < Runs.Count; i++)
            {
                var r = Runs[i];
                if (offset == pos) return i;
                if (offset < pos + r.Text.Length)
                {
                    int cut = offset - pos;
                    Runs.Insert(i + 1, new Run(r.Text.Substring(cut), r.Fmt.Clone()));
                    r.Text = r.Text.Substring(0, cut);
                    return i + 1;
                }
                pos += r.Text.Length;
            }
            return Runs.Count;
        }

        public void Normalize()
        {
            for (int i = Runs.Count - 1; i >= 0; i--)
            {
                if (Runs[i].Text.Length == 0 && Runs.Count > 1) { Runs.RemoveAt(i); continue; }
                if (i > 0 && Runs[i].Fmt.SameAs(Runs[i - 1].Fmt))
                {
                    Runs[i - 1].Text += Runs[i].Text;
                    Runs.RemoveAt(i);
                }
            }
        }
    }

    internal class Section
    {
        public int PaperWidth = 12240, PaperHeight = 15840;   // twips, portrait Letter
        public bool Landscape;
        public int MarginLeft = 1440, MarginRight = 1440, MarginTop = 1440, MarginBottom = 1440;
        public int HeaderDist = 720, FooterDist = 720;
        public int Columns = 1, BreakType = 1;
        public List<Para> Header = new List<Para>(), Footer = new List<Para>();

        public Section Clone()
        {
            var s = (Section)MemberwiseClone();
            s.Header = Header.Select(p => p.Clone()).ToList();
            s.Footer = Footer.Select(p => p.Clone()).ToList();
            return s;
        }

        public int PageWidth { get { return Landscape ? Math.Max(PaperWidth, PaperHeight) : Math.Min(PaperWidth, PaperHeight); } }
        public int PageHeight { get { return Landscape ? Math.Min(PaperWidth, PaperHeight) : Math.Max(PaperWidth, PaperHeight); } }
    }

    internal class Style
    {
        public string Name;
        public bool IsPara = true;
        public CharFmt Char = new CharFmt();
        public ParaFmt Para = new ParaFmt();

        public Style Clone()
        {
            return new Style { Name = Name, IsPara = IsPara, Char = Char.Clone(), Para = Para.Clone() };
        }
    }

    internal class Picture
    {
        public byte[] Data;
        public string Kind = "pngblip";            // RTF picture type word
        public int WidthTwips, HeightTwips;         // shown size
        Image image;

        public Image Image
        {
            get
            {
                if (image == null && Data != null)
                {
                    try
                    {
                        if (Kind == "wmetafile8" || Kind == "emfblip")
                            image = new System.Drawing.Imaging.Metafile(new System.IO.MemoryStream(Data));
                        else
                            image = Image.FromStream(new System.IO.MemoryStream(Data));
                    }
                    catch (Exception) { image = null; }
                }
                return image;
            }
        }

        public static Picture FromImage(Image img)
        {
            var ms = new System.IO.MemoryStream();
            img.Save(ms, System.Drawing.Imaging.ImageFormat.Png);
            float dpiX = img.HorizontalResolution > 0 ? img.HorizontalResolution : 96;
            float dpiY = img.VerticalResolution > 0 ? img.VerticalResolution : 96;
            return new Picture
            {
                Data = ms.ToArray(), Kind = "pngblip",
                WidthTwips = (int)(img.Width * 1440 / dpiX), HeightTwips = (int)(img.Height * 1440 / dpiY)
            };
        }
    }

    internal class TerDocument
    {
        // characters with a meaning of their own inside paragraph text
        public const char PageBreak = '\f';      // a paragraph holding only this is a page break
        public const char SectionBreak = '\v';   // a paragraph holding only this ends a section
        public const char PageNumber = '\uF8FF'; // page number field (headers and footers)
        public const char FirstPicture = '\uE000', LastPicture = '\uF8FE';

        public List<Para> Paras = new List<Para>();
        public List<Section> Sections = new List<Section>();
        public List<Style> Styles = new List<Style>();
        public Dictionary<char, Picture> Pictures = new Dictionary<char, Picture>();
        public CharFmt DefaultChar = new CharFmt();

        public TerDocument()
        {
            Styles.Add(new Style { Name = "Normal" });
            Sections.Add(new Section());
        }

        public static bool IsPictureChar(char c) { return c >= FirstPicture && c <= LastPicture; }

        public Para NewPara(ParaFmt fmt = null, CharFmt cf = null)
        {
            var p = new Para { Fmt = fmt != null ? fmt.Clone() : new ParaFmt() };
            p.Runs.Add(new Run("", (cf ?? DefaultChar).Clone()));
            return p;
        }

        public void EnsureOne()
        {
            if (Paras.Count == 0) Paras.Add(NewPara());
            if (Sections.Count == 0) Sections.Add(new Section());
            if (Styles.Count == 0) Styles.Add(new Style { Name = "Normal" });
        }

        public string Text
        {
            get { return string.Join("\n", Paras.Select(p => p.Text)); }
        }

        public int Length
        {
            get { int n = Paras.Count - 1; foreach (var p in Paras) n += p.Length; return Math.Max(n, 0); }
        }

        public int LineStart(int line)
        {
            int pos = 0;
            for (int i = 0; i < line && i < Paras.Count; i++) pos += Paras[i].Length + 1;
            return pos;
        }

        public void Locate(int pos, out int line, out int col)
        {
            line = 0;
            if (pos < 0) pos = 0;
            for (; line < Paras.Count; line++)
            {
                int len = Paras[line].Length;
                if (pos <= len) { col = pos; return; }
                pos -= len + 1;
            }
            line = Paras.Count - 1;
            col = Paras[line].Length;
        }

        public int SectionOfLine(int line)
        {
            int s = 0;
            for (int i = 0; i < line && i < Paras.Count; i++) if (Paras[i].IsSectionBreak) s++;
            return Math.Min(s, Sections.Count - 1);
        }

        public int FindStyle(string name)
        {
            for (int i = 0; i < Styles.Count; i++)
                if (string.Equals(Styles[i].Name, name, StringComparison.OrdinalIgnoreCase)) return i;
            return -1;
        }

        public CharFmt FmtAt(int pos)
        {
            int line, col;
            Locate(pos, out line, out col);
            return (Paras[line].FmtAt(col) ?? DefaultChar).Clone();
        }

        // ---- editing ----

        public void Delete(int start, int length)
        {
            if (length <= 0) return;
            int l1, c1, l2, c2;
            Locate(start, out l1, out c1);
            Locate(start + length, out l2, out c2);
            var first = Paras[l1];
            var last = Paras[l2];
            int cut1 = first.SplitAt(c1);
            int cut2 = last.SplitAt(c2);
            var tail = last.Runs.Skip(cut2).ToList();
            // a deleted section break merges its section into the following one
            int sect = SectionOfLine(l1);
            int removedBreaks = 0;
            for (int i = l1; i < l2; i++) if (Paras[i].IsSectionBreak) removedBreaks++;
            if (l1 == l2)
            {
                first.Runs.RemoveRange(cut1, cut2 - cut1);
            }
            else
            {
                first.Runs.RemoveRange(cut1, first.Runs.Count - cut1);
                first.Runs.AddRange(tail);
                Paras.RemoveRange(l1 + 1, l2 - l1);
            }
            if (first.Runs.Count == 0) first.Runs.Add(new Run("", FmtForEmpty(first)));
            first.Normalize();
            for (int i = 0; i < removedBreaks && sect < Sections.Count - 1; i++) Sections.RemoveAt(sect);
        }

        CharFmt FmtForEmpty(Para p)
        {
            return Styles.Count > p.Fmt.Style && p.Fmt.Style >= 0 ? Styles[p.Fmt.Style].Char.Clone() : DefaultChar.Clone();
        }

        // inserts plain text (with '\n' as paragraph ends) in one character format
        public int InsertText(int pos, string text, CharFmt fmt)
        {
            var piece = new TerDocument();
            piece.Styles = Styles;
            piece.Paras.Clear();
            int line, col;
            Locate(pos, out line, out col);
            foreach (var part in text.Split('\n'))
            {
                var p = new Para { Fmt = Paras[line].Fmt.Clone() };
                p.Runs.Add(new Run(part, fmt.Clone()));
                piece.Paras.Add(p);
            }
            piece.Sections.Clear();
            return Insert(pos, piece, false);
        }

        // inserts another document at pos; returns the position just after the inserted content
        public int Insert(int pos, TerDocument piece, bool mergeStyles = true)
        {
            if (piece.Paras.Count == 0) return pos;
            piece = piece.CloneForInsert();
            if (mergeStyles) MergeStylesAndPictures(piece);
            else MovePictures(piece);
            int line, col;
            Locate(pos, out line, out col);
            var target = Paras[line];
            int cut = target.SplitAt(col);
            var right = target.Runs.Skip(cut).ToList();
            target.Runs.RemoveRange(cut, target.Runs.Count - cut);
            bool leftEmpty = target.Length == 0, rightEmpty = right.Sum(r => r.Text.Length) == 0;
            var origFmt = target.Fmt;
            int sect = SectionOfLine(line);

            var first = piece.Paras[0];
            if (piece.Paras.Count == 1)
            {
                target.Runs.AddRange(first.Runs);
                target.Runs.AddRange(right);
                if (leftEmpty && rightEmpty) target.Fmt = first.Fmt.Clone();
                target.Normalize();
                return pos + first.Length;
            }
            target.Runs.AddRange(first.Runs);
            if (leftEmpty) target.Fmt = first.Fmt.Clone();
            target.Normalize();
            var added = new List<Para>();
            for (int i = 1; i < piece.Paras.Count; i++) added.Add(piece.Paras[i]);
            var lastPara = added[added.Count - 1];
            int endOffset = lastPara.Length;
            lastPara.Runs.AddRange(right);
            if (!rightEmpty) lastPara.Fmt = origFmt.Clone();
            foreach (var p in added) { if (p.Runs.Count == 0) p.Runs.Add(new Run("", DefaultChar.Clone())); p.Normalize(); }
            Paras.InsertRange(line + 1, added);
            // section breaks brought in end sections that carry the inserted document's settings
            int breaks = piece.Paras.Count(p => p.IsSectionBreak);
            for (int i = 0; i < breaks; i++)
            {
                var s = i < piece.Sections.Count ? piece.Sections[i].Clone() : Sections[sect].Clone();
                Sections.Insert(sect + i, s);
            }
            return LineStart(line + added.Count) + endOffset;
        }

        public TerDocument Clone() { return CloneForInsert(); }

        TerDocument CloneForInsert()
        {
            var d = new TerDocument { Styles = Styles.Select(s => s.Clone()).ToList(), DefaultChar = DefaultChar.Clone() };
            d.Paras = Paras.Select(p => p.Clone()).ToList();
            d.Sections = Sections.Select(s => s.Clone()).ToList();
            d.Pictures = new Dictionary<char, Picture>(Pictures);
            return d;
        }

        void MergeStylesAndPictures(TerDocument piece)
        {
            var map = new int[piece.Styles.Count];
            for (int i = 0; i < piece.Styles.Count; i++)
            {
                int j = FindStyle(piece.Styles[i].Name);
                if (j < 0) { Styles.Add(piece.Styles[i].Clone()); j = Styles.Count - 1; }
                map[i] = j;
            }
            foreach (var p in piece.Paras)
                p.Fmt.Style = p.Fmt.Style >= 0 && p.Fmt.Style < map.Length ? map[p.Fmt.Style] : 0;
            MovePictures(piece);
        }

        void MovePictures(TerDocument piece)
        {
            if (piece.Pictures.Count == 0) return;
            var remap = new Dictionary<char, char>();
            foreach (var kv in piece.Pictures) remap[kv.Key] = AddPicture(kv.Value);
            Action<List<Para>> fix = paras =>
            {
                foreach (var p in paras)
                    foreach (var r in p.Runs)
                        if (r.Text.Any(IsPictureChar))
                            r.Text = new string(r.Text.Select(c => remap.ContainsKey(c) ? remap[c] : c).ToArray());
            };
            fix(piece.Paras);
            foreach (var s in piece.Sections) { fix(s.Header); fix(s.Footer); }
        }

        public char AddPicture(Picture pic)
        {
            char c = FirstPicture;
            while (Pictures.ContainsKey(c) && c < LastPicture) c++;
            Pictures[c] = pic;
            return c;
        }

        // a new document holding the range [start, start+length)
        public TerDocument Extract(int start, int length)
        {
            var d = new TerDocument { Styles = Styles.Select(s => s.Clone()).ToList(), DefaultChar = DefaultChar.Clone() };
            d.Paras.Clear();
            d.Sections.Clear();
            int l1, c1, l2, c2;
            Locate(start, out l1, out c1);
            Locate(start + Math.Max(length, 0), out l2, out c2);
            for (int i = l1; i <= l2; i++)
            {
                var p = Paras[i].Clone();
                if (i == l2) p.Runs.RemoveRange(p.SplitAt(c2), p.Runs.Count - p.SplitAt(c2));
                if (i == l1) p.Runs.RemoveRange(0, p.SplitAt(c1));
                if (p.Runs.Count == 0) p.Runs.Add(new Run("", Paras[i].FmtAt(c1) != null ? Paras[i].FmtAt(c1).Clone() : DefaultChar.Clone()));
                d.Paras.Add(p);
            }
            int s1 = SectionOfLine(l1), s2 = SectionOfLine(l2);
            for (int s = s1; s <= s2; s++) d.Sections.Add(Sections[s].Clone());
            foreach (var p in d.Paras)
                foreach (var r in p.Runs)
                    foreach (var ch in r.Text)
                        if (IsPictureChar(ch) && Pictures.ContainsKey(ch)) d.Pictures[ch] = Pictures[ch];
            return d;
        }

        // applies a change to the character format of every run in the range
        public void FormatChars(int start, int length, Action<CharFmt> change)
        {
            int l1, c1, l2, c2;
            Locate(start, out l1, out c1);
            Locate(start + length, out l2, out c2);
            for (int i = l1; i <= l2; i++)
            {
                var p = Paras[i];
                int from = i == l1 ? p.SplitAt(c1) : 0;
                int to = i == l2 ? p.SplitAt(c2) : p.Runs.Count;
                for (int k = from; k < to; k++) change(p.Runs[k].Fmt);
                p.Normalize();
            }
        }

        public IEnumerable<int> ParasOf(int start, int length)
        {
            int l1, c1, l2, c2;
            Locate(start, out l1, out c1);
            Locate(start + Math.Max(length, 0), out l2, out c2);
            for (int i = l1; i <= l2; i++) yield return i;
        }

        // after a style was edited: the settings that changed reach the paragraphs using it, the rest of
        // their formatting stays
        public void ReapplyStyle(int id, Style before)
        {
            var after = Styles[id];
            CharFmt b = before.Char, a = after.Char;
            ParaFmt bp = before.Para, ap = after.Para;
            foreach (var p in Paras)
            {
                if (p.Fmt.Style != id || p.IsPageBreak || p.IsSectionBreak) continue;
                foreach (var r in p.Runs)
                {
                    var f = r.Fmt;
                    if (b.Font != a.Font) f.Font = a.Font;
                    if (b.Size != a.Size) f.Size = a.Size;
                    if (b.Bold != a.Bold) f.Bold = a.Bold;
                    if (b.Italic != a.Italic) f.Italic = a.Italic;
                    if (b.Underline != a.Underline) f.Underline = a.Underline;
                    if (b.Strike != a.Strike) f.Strike = a.Strike;
                    if (b.Color != a.Color) f.Color = a.Color;
                    if (b.Back != a.Back) f.Back = a.Back;
                }
                var q = p.Fmt;
                if (bp.Align != ap.Align) q.Align = ap.Align;
                if (bp.Left != ap.Left) q.Left = ap.Left;
                if (bp.Right != ap.Right) q.Right = ap.Right;
                if (bp.First != ap.First) q.First = ap.First;
                if (bp.Before != ap.Before) q.Before = ap.Before;
                if (bp.After != ap.After) q.After = ap.After;
                if (bp.LineSpacing != ap.LineSpacing) q.LineSpacing = ap.LineSpacing;
                if (bp.Bullet != ap.Bullet) q.Bullet = ap.Bullet;
                p.Normalize();
            }
        }

        // puts a style's formatting on a paragraph: paragraph settings and the character format of all its text
        public void ApplyStyle(int line, int styleId)
        {
            if (styleId < 0 || styleId >= Styles.Count) return;
            var st = Styles[styleId];
            var p = Paras[line];
            if (!st.IsPara) return;
            p.Fmt = st.Para.Clone();
            p.Fmt.Style = styleId;
            foreach (var r in p.Runs) r.Fmt = st.Char.Clone();
            p.Normalize();
        }
    }
}
