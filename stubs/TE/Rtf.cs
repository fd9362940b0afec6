// Stand-in for the RTF reading and writing of the SubSystems TE control ("Tern"): turns RTF into
// the TerDocument model and back, keeping what the code relies on - character formatting,
// paragraph settings, styles, page and section breaks, page setup, headers and footers, merge
// fields and pictures.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SubSystems.TE
{
    internal class RtfReader
    {
        enum Dest { Text, Skip, FontTable, ColorTable, StyleSheet, StyleEntry, FieldInst, FieldResult, Picture, ListText }

        class Field { public string Inst = ""; public bool Done; }

        class State
        {
            public Dest Dest = Dest.Text;
            public CharFmt Char;
            public ParaFmt Para;
            public List<Para> Target;
            public Field Field;
            public bool OwnsField;
            public int Uc = 1;
            public int FontNo = -1;
            public StringBuilder Collect;
            public Picture Pict;
            public Style StyleEntry;
            public int StyleNo = -1;
            public State Copy()
            {
                var s = (State)MemberwiseClone();
                s.Char = Char.Clone();
                s.Para = Para.Clone();
                s.OwnsField = false;
                return s;
            }
        }

        readonly string rtf;
        int pos;
        readonly TerDocument doc = new TerDocument();
        readonly Dictionary<int, string> fonts = new Dictionary<int, string>();
        readonly Dictionary<int, int> fontCharset = new Dictionary<int, int>();
        readonly List<Color> colors = new List<Color>();
        readonly Dictionary<int, int> styleMap = new Dictionary<int, int>();
        readonly Dictionary<int, Style> rtfStyles = new Dictionary<int, Style>();
        readonly List<int> styleOrder = new List<int>();
        int defaultFont;
        Encoding encoding = Encoding.GetEncoding(1252);
        Section section = new Section();
        Section docSection = new Section();
        Para current;
        bool listIsNumbered, starPending, colorSet;
        int[] colorRgb = new int[3];
        int listKind, listStart = 1, listLevel = 1;   // list of the paragraphs being read (until \pard): 1 bullet, 2 numbered, 3 list (kind from its text)
        State st;
        readonly Stack<State> stack = new Stack<State>();

        RtfReader(string text) { rtf = text; }

        public static bool IsRtf(string s)
        {
            return s != null && s.TrimStart().StartsWith("{\\rtf", StringComparison.Ordinal);
        }

        public static TerDocument Read(string rtf)
        {
            return new RtfReader(rtf).Parse();
        }

        TerDocument Parse()
        {
            doc.Paras.Clear();
            doc.Sections.Clear();
            doc.Styles.Clear();
            st = new State { Char = new CharFmt { Size = 12 }, Para = new ParaFmt(), Target = doc.Paras };
            while (pos < rtf.Length)
            {
                char c = rtf[pos++];
                switch (c)
                {
                    case '{': stack.Push(st); st = st.Copy(); break;
                    case '}': EndGroup(); break;
                    case '\\': ControlWord(); break;
                    case '\r': case '\n': break;
                    default: AddChar(c); break;
                }
            }
            while (stack.Count > 0) EndGroup();
            if (current != null && current.Length > 0) ClosePara(doc.Paras);
            doc.Sections.Add(section);
            doc.DefaultChar = new CharFmt { Font = FontName(defaultFont), Size = 12 };
            BuildStyles();
            doc.DefaultChar = doc.Styles[0].Char.Clone();
            doc.EnsureOne();
            foreach (var p in doc.Paras) if (p.Runs.Count == 0) p.Runs.Add(new Run("", doc.DefaultChar.Clone()));
            return doc;
        }

        void BuildStyles()
        {
            // "Normal" always comes first, as style 0
            int normal = styleOrder.Where(n => rtfStyles[n].IsPara && string.Equals(rtfStyles[n].Name, "Normal", StringComparison.OrdinalIgnoreCase))
                .DefaultIfEmpty(-1).First();
            if (normal < 0) doc.Styles.Add(new Style { Name = "Normal", Char = doc.DefaultChar.Clone() });
            else { doc.Styles.Add(rtfStyles[normal]); styleMap[normal] = 0; }
            foreach (var n in styleOrder)
            {
                if (styleMap.ContainsKey(n)) continue;
                if (doc.FindStyle(rtfStyles[n].Name) >= 0) { styleMap[n] = doc.FindStyle(rtfStyles[n].Name); continue; }
                doc.Styles.Add(rtfStyles[n]);
                styleMap[n] = doc.Styles.Count - 1;
            }
            Action<IEnumerable<Para>> map = paras =>
            {
                foreach (var p in paras)
                {
                    int id;
                    p.Fmt.Style = styleMap.TryGetValue(p.Fmt.Style, out id) ? id : 0;
                }
            };
            map(doc.Paras);
            foreach (var s in doc.Sections) { map(s.Header); map(s.Footer); }
            foreach (var s in doc.Styles) s.Para.Style = doc.Styles.IndexOf(s);
        }

        void EndGroup()
        {
            if (stack.Count == 0) return;
            var done = st;
            st = stack.Pop();
            switch (done.Dest)
            {
                case Dest.FontTable:
                    if (done.FontNo >= 0 && done.Collect != null && done.Collect.Length > 0 && !fonts.ContainsKey(done.FontNo))
                        fonts[done.FontNo] = done.Collect.ToString().Trim().TrimEnd(';').Trim();
                    break;
                case Dest.StyleEntry:
                    if (done.StyleEntry != null && done.Collect != null)
                    {
                        done.StyleEntry.Name = done.Collect.ToString().Trim().TrimEnd(';').Trim();
                        done.StyleEntry.Char = done.Char.Clone();
                        done.StyleEntry.Para = done.Para.Clone();
                        int no = done.StyleNo < 0 ? 0 : done.StyleNo;
                        if (done.StyleEntry.Name.Length > 0 && !rtfStyles.ContainsKey(no)) { rtfStyles[no] = done.StyleEntry; styleOrder.Add(no); }
                    }
                    break;
                case Dest.Picture:
                    if (done.Pict != null && done.Collect != null)
                    {
                        done.Pict.Data = HexToBytes(done.Collect.ToString());
                        if (done.Pict.Data.Length > 0 && done.Pict.Kind != null)
                        {
                            char ch = doc.AddPicture(done.Pict);
                            Emit(ch.ToString(), done);
                        }
                    }
                    break;
            }
            if (done.Target != st.Target && done.Target != null && done.Target != doc.Paras)
            {
                // end of a header or footer group
                if (current != null && (current.Length > 0 || done.Target.Count == 0)) ClosePara(done.Target);
                current = null;
            }
            if (done.OwnsField && done.Field != null && !done.Field.Done) FinishField(done.Field, done);
        }

        void ControlWord()
        {
            if (pos >= rtf.Length) return;
            char c = rtf[pos];
            if (!char.IsLetter(c))
            {
                pos++;
                switch (c)
                {
                    case '\\': case '{': case '}': AddChar(c); break;
                    case '~': AddChar('\u00A0'); break;
                    case '_': AddChar('-'); break;
                    case '-': break;
                    case '*': starPending = true; break;
                    case '\'':
                        if (pos + 2 <= rtf.Length)
                        {
                            int b;
                            if (int.TryParse(rtf.Substring(pos, 2), NumberStyles.HexNumber, null, out b)) AddByte((byte)b);
                            pos += 2;
                        }
                        break;
                    case '\r': case '\n': Word("par", false, 0); break;
                }
                return;
            }
            int start = pos;
            while (pos < rtf.Length && char.IsLetter(rtf[pos])) pos++;
            string word = rtf.Substring(start, pos - start);
            bool has = false;
            int param = 0;
            int numStart = pos;
            if (pos < rtf.Length && (rtf[pos] == '-' || char.IsDigit(rtf[pos])))
            {
                pos++;
                while (pos < rtf.Length && char.IsDigit(rtf[pos])) pos++;
                long v;
                if (long.TryParse(rtf.Substring(numStart, pos - numStart), out v)) { param = (int)Math.Max(int.MinValue, Math.Min(int.MaxValue, v)); has = true; }
            }
            if (pos < rtf.Length && rtf[pos] == ' ') pos++;
            Word(word, has, param);
        }

        void Word(string w, bool has, int n)
        {
            var cf = st.Char;
            var pf = st.Para;
            if (starPending)
            {
                // "\*\word" groups are skipped unless they carry content read here
                starPending = false;
                if (w != "fldinst" && w != "shppict" && w != "cs" && w != "pn") { st.Dest = Dest.Skip; return; }
            }
            switch (w)
            {
                // destinations
                case "fonttbl": st.Dest = Dest.FontTable; return;
                case "colortbl": st.Dest = Dest.ColorTable; colors.Clear(); colorSet = false; return;
                case "stylesheet": st.Dest = Dest.StyleSheet; return;
                case "info": case "listtable": case "listoverridetable": case "rsidtbl": case "generator": case "xmlnstbl":
                case "themedata": case "colorschememapping": case "latentstyles": case "datastore": case "nonshppict":
                case "headerf": case "footerf": case "footnote": case "annotation":
                case "pgdsctbl": case "mmathPr": case "filetbl": case "revtbl": case "userprops": case "xe": case "tc": case "bkmkstart": case "bkmkend":
                case "falt": case "panose": case "objdata": case "pntxta": case "pntxtb":
                    st.Dest = Dest.Skip; return;
                case "pntext": case "listtext":
                    st.Dest = Dest.ListText; st.Collect = new StringBuilder(); return;
                case "header": case "headerl": case "headerr":
                    section.Header = new List<Para>(); StartTarget(section.Header); return;
                case "footer": case "footerl": case "footerr":
                    section.Footer = new List<Para>(); StartTarget(section.Footer); return;
                case "field": st.Field = new Field(); st.OwnsField = true; return;
                case "fldinst": st.Dest = Dest.FieldInst; st.Collect = new StringBuilder(); return;
                case "fldrslt":
                    if (st.Field != null)
                    {
                        var f = st.Field;
                        if (st.Dest == Dest.Skip) return;
                        if (f.Done) { st.Dest = Dest.Skip; return; }
                        if (IsSpecialField(f.Inst)) { FinishField(f, st); st.Dest = Dest.Skip; return; }
                        st.Dest = Dest.FieldResult;
                    }
                    return;
                case "pict": st.Dest = Dest.Picture; st.Pict = new Picture { Kind = null }; st.Collect = new StringBuilder(); return;
            }
            if (st.Dest == Dest.Skip) return;
            if (st.Dest == Dest.Picture) { PictWord(w, has, n); return; }
            if (st.Dest == Dest.FontTable)
            {
                if (w == "f") { st.FontNo = n; st.Collect = new StringBuilder(); }
                else if (w == "fcharset") fontCharset[st.FontNo] = n;
                return;
            }
            if (st.Dest == Dest.ColorTable)
            {
                if (w == "red") { colorRgb[0] = n; colorSet = true; }
                else if (w == "green") { colorRgb[1] = n; colorSet = true; }
                else if (w == "blue") { colorRgb[2] = n; colorSet = true; }
                return;
            }
            if (st.Dest == Dest.StyleSheet && (w == "s" || w == "cs" || w == "ds" || w == "ts"))
            {
                st.Dest = Dest.StyleEntry;
                st.StyleEntry = new Style { IsPara = w == "s" };
                st.StyleNo = w == "s" ? n : 1000 + n;
                if (w == "ds" || w == "ts") { st.StyleEntry = null; st.Dest = Dest.Skip; }
                st.Collect = new StringBuilder();
                st.Char = new CharFmt { Font = FontName(defaultFont), Size = 12 };
                st.Para = new ParaFmt();
                return;
            }
            if (st.Dest == Dest.StyleSheet && st.StyleEntry == null)
            {
                // a style entry without a number is style 0
                st.Dest = Dest.StyleEntry; st.StyleEntry = new Style(); st.StyleNo = 0; st.Collect = new StringBuilder();
                st.Char = new CharFmt { Font = FontName(defaultFont), Size = 12 };
            }
            switch (w)
            {
                case "ansicpg": try { encoding = Encoding.GetEncoding(n); } catch (Exception) { } break;
                case "deff": defaultFont = n; break;
                case "uc": st.Uc = n; break;
                case "u":
                    AddChar((char)(n < 0 ? n + 65536 : n));
                    SkipFallback(st.Uc);
                    break;
                // character formatting
                case "plain":
                    st.Char = new CharFmt { Font = FontName(defaultFont), Size = 12 };
                    break;
                case "f": cf.Font = FontName(n); break;
                case "fs": cf.Size = has ? n / 2f : 12; break;
                case "b": cf.Bold = !has || n != 0; break;
                case "i": cf.Italic = !has || n != 0; break;
                case "strike": case "striked": cf.Strike = !has || n != 0; break;
                case "ul": case "uld": case "uldb": case "ulw": case "uldash": case "ulth": case "ulwave":
                    cf.Underline = !has || n != 0; break;
                case "ulnone": cf.Underline = false; break;
                case "cf": cf.Color = ColorAt(n); break;
                case "cb": case "highlight": case "chcbpat": cf.Back = ColorAt(n); break;
                // paragraph formatting
                case "pard":
                    st.Para = new ParaFmt();
                    if (st.Dest != Dest.ListText) { listKind = 0; listStart = 1; listLevel = 1; }
                    break;
                case "s": pf.Style = n; break;
                case "ql": pf.Align = ParaFmt.AlignLeft; break;
                case "qc": pf.Align = ParaFmt.AlignCenter; break;
                case "qr": pf.Align = ParaFmt.AlignRight; break;
                case "qj": pf.Align = ParaFmt.AlignJustify; break;
                case "li": pf.Left = n; break;
                case "ri": pf.Right = n; break;
                case "fi": pf.First = n; break;
                case "sb": pf.Before = n; break;
                case "sa": pf.After = n; break;
                case "sl": pf.LineSpacing = n; break;
                case "brdrt": pf.BorderTop = true; break;
                case "brdrb": pf.BorderBottom = true; break;
                case "box": pf.Box = true; break;
                case "pnlvlblt": listKind = 1; break;
                case "pnlvlbody": case "pndec": case "pnucltr": case "pnlcltr": case "pnucrm": case "pnlcrm": listKind = 2; break;
                case "pnstart": listStart = n; break;
                case "pnlvl": listLevel = n; break;
                case "ls": if (listKind == 0) listKind = 3; break;
                case "ilvl": listLevel = n + 1; break;
                case "pagebb": if (st.Dest == Dest.Text) { FlushPara(); AddBreakPara(TerDocument.PageBreak); } break;
                // text
                case "par": if (st.Dest == Dest.Text || st.Dest == Dest.FieldResult) ClosePara(st.Target); break;
                case "line": case "row": if (st.Dest == Dest.Text || st.Dest == Dest.FieldResult) ClosePara(st.Target); break;
                case "tab": case "cell": case "nestcell": AddChar('\t'); break;
                case "page": if (st.Dest == Dest.Text && st.Target == doc.Paras) { FlushPara(); AddBreakPara(TerDocument.PageBreak); } break;
                case "sect": if (st.Dest == Dest.Text && st.Target == doc.Paras) SectionBreak(); break;
                case "emdash": AddChar('\u2014'); break;
                case "endash": AddChar('\u2013'); break;
                case "bullet": AddChar('\u2022'); break;
                case "lquote": AddChar('\u2018'); break;
                case "rquote": AddChar('\u2019'); break;
                case "ldblquote": AddChar('\u201C'); break;
                case "rdblquote": AddChar('\u201D'); break;
                case "emspace": case "enspace": case "qmspace": AddChar(' '); break;
                case "chpgn": Emit(TerDocument.PageNumber.ToString(), st); break;
                // section / document formatting
                case "sectd": section = CopySectionSettings(docSection, section); break;
                case "paperw": docSection.PaperWidth = n; section.PaperWidth = n; break;
                case "paperh": docSection.PaperHeight = n; section.PaperHeight = n; break;
                case "margl": docSection.MarginLeft = n; section.MarginLeft = n; break;
                case "margr": docSection.MarginRight = n; section.MarginRight = n; break;
                case "margt": docSection.MarginTop = n; section.MarginTop = n; break;
                case "margb": docSection.MarginBottom = n; section.MarginBottom = n; break;
                case "landscape": docSection.Landscape = true; section.Landscape = true; break;
                case "pgwsxn": section.PaperWidth = n; break;
                case "pghsxn": section.PaperHeight = n; break;
                case "lndscpsxn": section.Landscape = true; break;
                case "marglsxn": section.MarginLeft = n; break;
                case "margrsxn": section.MarginRight = n; break;
                case "margtsxn": section.MarginTop = n; break;
                case "margbsxn": section.MarginBottom = n; break;
                case "headery": section.HeaderDist = n; break;
                case "footery": section.FooterDist = n; break;
                case "cols": section.Columns = Math.Max(1, n); break;
                case "sbknone": section.BreakType = 0; break;
                case "sbkpage": section.BreakType = 1; break;
            }
        }

        static Section CopySectionSettings(Section from, Section into)
        {
            var s = from.Clone();
            s.Header = into.Header;
            s.Footer = into.Footer;
            return s;
        }

        void PictWord(string w, bool has, int n)
        {
            var p = st.Pict;
            switch (w)
            {
                case "pngblip": case "jpegblip": case "emfblip": p.Kind = w; break;
                case "wmetafile": p.Kind = "wmetafile8"; break;
                case "dibitmap": case "wbitmap": p.Kind = w; break;
                case "picwgoal": p.WidthTwips = n; break;
                case "pichgoal": p.HeightTwips = n; break;
                case "picscalex": if (p.WidthTwips > 0) p.WidthTwips = p.WidthTwips * n / 100; break;
                case "picscaley": if (p.HeightTwips > 0) p.HeightTwips = p.HeightTwips * n / 100; break;
            }
        }

        void StartTarget(List<Para> target)
        {
            if (current != null && current.Length > 0 && st.Target == doc.Paras) ClosePara(doc.Paras);
            current = null;
            st.Target = target;
            st.Para = new ParaFmt();
        }

        static bool IsSpecialField(string inst)
        {
            var i = inst.Trim();
            return i.StartsWith("MERGEFIELD", StringComparison.OrdinalIgnoreCase) || i.StartsWith("PAGE", StringComparison.OrdinalIgnoreCase) && !i.StartsWith("PAGEREF", StringComparison.OrdinalIgnoreCase);
        }

        static readonly Regex mergeField = new Regex("^\\s*MERGEFIELD\\s+(\"(?<n>[^\"]*)\"|(?<n>[^\\s\\\\]+))", RegexOptions.IgnoreCase);

        void FinishField(Field f, State at)
        {
            f.Done = true;
            var m = mergeField.Match(f.Inst);
            if (m.Success) Emit(TerFields.Open + m.Groups["n"].Value + TerFields.Close, at);
            else if (f.Inst.Trim().StartsWith("PAGE", StringComparison.OrdinalIgnoreCase) && !f.Inst.Trim().StartsWith("PAGEREF", StringComparison.OrdinalIgnoreCase))
                Emit(TerDocument.PageNumber.ToString(), at);
        }

        void SkipFallback(int count)
        {
            for (int i = 0; i < count && pos < rtf.Length; i++)
            {
                if (rtf[pos] == '\\')
                {
                    if (pos + 1 < rtf.Length && rtf[pos + 1] == '\'') { pos += 4; continue; }
                    break;
                }
                if (rtf[pos] == '{' || rtf[pos] == '}') break;
                pos++;
            }
        }

        void AddByte(byte b)
        {
            int cs;
            if (fontCharset.TryGetValue(FontNoOf(st.Char.Font), out cs) && cs == 2) { AddChar((char)b); return; }
            AddChar(encoding.GetString(new[] { b })[0]);
        }

        int FontNoOf(string name)
        {
            foreach (var kv in fonts) if (kv.Value == name) return kv.Key;
            return -1;
        }

        void AddChar(char c)
        {
            switch (st.Dest)
            {
                case Dest.Text: case Dest.FieldResult: Emit(c.ToString(), st); break;
                case Dest.FontTable: case Dest.StyleEntry: case Dest.FieldInst: case Dest.ListText:
                    if (st.Collect != null) st.Collect.Append(c);
                    if (st.Dest == Dest.FieldInst && st.Field != null) st.Field.Inst += c;
                    if (st.Dest == Dest.ListText && char.IsDigit(c)) listIsNumbered = true;
                    if (st.Dest == Dest.ListText && !char.IsWhiteSpace(c) && !char.IsDigit(c) && c != '.' && c != ')') listIsNumbered = false;
                    break;
                case Dest.Picture: if (Uri.IsHexDigit(c)) st.Collect.Append(c); break;
                case Dest.ColorTable:
                    if (c != ';') break;
                    // each entry ends with ';', an entry without colour is "automatic"
                    colors.Add(colorSet ? Color.FromArgb(colorRgb[0] & 255, colorRgb[1] & 255, colorRgb[2] & 255) : Color.Empty);
                    colorRgb = new int[3];
                    colorSet = false;
                    break;
            }
        }

        void Emit(string text, State at)
        {
            if (at.Dest == Dest.Skip || at.Target == null) return;
            if (current == null) { current = new Para { Fmt = at.Para.Clone() }; }
            var runs = current.Runs;
            if (runs.Count > 0 && runs[runs.Count - 1].Fmt.SameAs(at.Char)) runs[runs.Count - 1].Text += text;
            else runs.Add(new Run(text, at.Char.Clone()));
        }

        void ClosePara(List<Para> target)
        {
            if (current == null) current = new Para { Fmt = st.Para.Clone() };
            current.Fmt = st.Para.Clone();
            if (listKind > 0)
            {
                current.Fmt.Bullet = listKind == 3 ? (listIsNumbered ? 2 : 1) : listKind;
                current.Fmt.NumStart = listStart;
                current.Fmt.NumLevel = listLevel;
            }
            if (current.Runs.Count == 0) current.Runs.Add(new Run("", st.Char.Clone()));
            target.Add(current);
            current = null;
            listIsNumbered = false;
        }

        void FlushPara()
        {
            if (current != null && current.Length > 0) ClosePara(doc.Paras);
            current = null;
        }

        void AddBreakPara(char c)
        {
            var p = new Para { Fmt = st.Para.Clone() };
            p.Runs.Add(new Run(c.ToString(), st.Char.Clone()));
            doc.Paras.Add(p);
        }

        void SectionBreak()
        {
            FlushPara();
            AddBreakPara(TerDocument.SectionBreak);
            doc.Sections.Add(section);
            section = section.Clone();
        }

        string FontName(int n)
        {
            string name;
            return fonts.TryGetValue(n, out name) && name.Length > 0 ? name : (fonts.TryGetValue(defaultFont, out name) ? name : "Arial");
        }

        Color ColorAt(int n)
        {
            return n >= 0 && n < colors.Count ? colors[n] : Color.Empty;
        }

        static byte[] HexToBytes(string hex)
        {
            var bytes = new byte[hex.Length / 2];
            for (int i = 0; i < bytes.Length; i++)
                bytes[i] = (byte)((HexVal(hex[2 * i]) << 4) | HexVal(hex[2 * i + 1]));
            return bytes;
        }

        static int HexVal(char c) { return c <= '9' ? c - '0' : (char.ToLower(c) - 'a' + 10); }
    }

    internal static class TerFields
    {
        // a merge field is kept in the text as «name» and written to RTF as a MERGEFIELD
        public const char Open = '\u00AB', Close = '\u00BB';
        public static readonly Regex Pattern = new Regex("\u00AB([^\u00AB\u00BB\n]+)\u00BB");
    }

    internal class RtfWriter
    {
        readonly TerDocument doc;
        readonly List<string> fonts = new List<string>();
        readonly List<Color> colors = new List<Color>();
        readonly bool forDisplay;
        readonly float scale;

        RtfWriter(TerDocument d, bool display, float zoom) { doc = d; forDisplay = display; scale = zoom; }

        public static string Write(TerDocument d) { return new RtfWriter(d, false, 1).Build(); }

        // the simple RTF handed to the on-screen RichTextBox: characters and their formatting only,
        // the font sizes scaled by the zoom
        public static string WriteForDisplay(TerDocument d, float zoom) { return new RtfWriter(d, true, zoom).Build(); }

        string Build()
        {
            var body = new StringBuilder();
            if (forDisplay)
            {
                for (int i = 0; i < doc.Paras.Count; i++)
                {
                    WriteRuns(body, doc.Paras[i]);
                    if (i < doc.Paras.Count - 1) body.Append("\\par\r\n");
                }
            }
            else
            {
                int sect = 0;
                WriteSection(body, doc.Sections[0]);
                foreach (var p in doc.Paras)
                {
                    if (p.IsSectionBreak)
                    {
                        body.Append("\\sect\r\n");
                        sect = Math.Min(sect + 1, doc.Sections.Count - 1);
                        WriteSection(body, doc.Sections[sect]);
                        continue;
                    }
                    if (p.IsPageBreak) { body.Append("\\page\r\n"); continue; }
                    WritePara(body, p);
                }
            }
            var head = new StringBuilder("{\\rtf1\\ansi\\ansicpg1252\\deff0\\deflang1033\r\n{\\fonttbl");
            for (int i = 0; i < fonts.Count; i++) head.Append("{\\f").Append(i).Append("\\fnil ").Append(fonts[i]).Append(";}");
            head.Append("}\r\n{\\colortbl;");
            foreach (var c in colors) head.Append("\\red").Append(c.R).Append("\\green").Append(c.G).Append("\\blue").Append(c.B).Append(';');
            head.Append("}\r\n");
            if (!forDisplay)
            {
                var styles = new StringBuilder("{\\stylesheet");
                for (int i = 0; i < doc.Styles.Count; i++)
                {
                    var s = doc.Styles[i];
                    if (s.IsPara) styles.Append("{\\s").Append(i).Append(ParaWords(s.Para));
                    else styles.Append("{\\*\\cs").Append(i).Append(" \\additive");
                    styles.Append(CharWords(s.Char)).Append(' ').Append(Escape(s.Name)).Append(";}");
                }
                styles.Append("}\r\n");
                head.Append(styles);
                var s0 = doc.Sections[0];
                head.Append("\\paperw").Append(s0.PageWidth).Append("\\paperh").Append(s0.PageHeight)
                    .Append("\\margl").Append(s0.MarginLeft).Append("\\margr").Append(s0.MarginRight)
                    .Append("\\margt").Append(s0.MarginTop).Append("\\margb").Append(s0.MarginBottom);
                if (s0.Landscape) head.Append("\\landscape");
                head.Append("\r\n");
            }
            return head.ToString() + body + "}";
        }

        void WriteSection(StringBuilder sb, Section s)
        {
            sb.Append("\\sectd").Append(s.BreakType == 0 ? "\\sbknone" : "").Append("\\pgwsxn").Append(s.PageWidth).Append("\\pghsxn").Append(s.PageHeight);
            if (s.Landscape) sb.Append("\\lndscpsxn");
            sb.Append("\\marglsxn").Append(s.MarginLeft).Append("\\margrsxn").Append(s.MarginRight)
              .Append("\\margtsxn").Append(s.MarginTop).Append("\\margbsxn").Append(s.MarginBottom)
              .Append("\\headery").Append(s.HeaderDist).Append("\\footery").Append(s.FooterDist);
            if (s.Columns > 1) sb.Append("\\cols").Append(s.Columns);
            sb.Append("\r\n");
            if (s.Header.Count > 0) { sb.Append("{\\header "); foreach (var p in s.Header) WritePara(sb, p); sb.Append("}\r\n"); }
            if (s.Footer.Count > 0) { sb.Append("{\\footer "); foreach (var p in s.Footer) WritePara(sb, p); sb.Append("}\r\n"); }
        }

        void WritePara(StringBuilder sb, Para p)
        {
            sb.Append("\\pard\\plain");
            if (p.Fmt.Style > 0 && p.Fmt.Style < doc.Styles.Count) sb.Append("\\s").Append(p.Fmt.Style);
            sb.Append(ParaWords(p.Fmt)).Append(' ');
            if (p.Fmt.Bullet == 1)
                sb.Append("{\\pntext\\'b7\\tab}{\\*\\pn\\pnlvlblt\\pnindent360{\\pntxtb\\'b7}}");
            else if (p.Fmt.Bullet == 2)
                sb.Append("{\\*\\pn\\pnlvlbody\\pndec\\pnstart").Append(p.Fmt.NumStart).Append("\\pnindent360{\\pntxta.}}");
            WriteRuns(sb, p);
            sb.Append("\\par\r\n");
        }

        void WriteRuns(StringBuilder sb, Para p)
        {
            foreach (var r in p.Runs)
            {
                if (r.Text.Length == 0) continue;
                string words = CharWords(r.Fmt);
                if (forDisplay)
                {
                    sb.Append('{').Append(words).Append(' ');
                    foreach (var c in r.Text) AppendChar(sb, c);
                    sb.Append('}');
                    continue;
                }
                int last = 0;
                foreach (Match m in TerFields.Pattern.Matches(r.Text))
                {
                    AppendText(sb, words, r.Text.Substring(last, m.Index - last));
                    sb.Append("{\\field{\\*\\fldinst {").Append(words).Append(" MERGEFIELD ");
                    string name = m.Groups[1].Value;
                    sb.Append(name.IndexOf(' ') >= 0 ? "\"" + Escape(name) + "\"" : Escape(name));
                    sb.Append("}}{\\fldrslt {").Append(words).Append(' ').Append(Escape(m.Value)).Append("}}}");
                    last = m.Index + m.Length;
                }
                AppendText(sb, words, r.Text.Substring(last));
            }
        }

        void AppendText(StringBuilder sb, string words, string text)
        {
            if (text.Length == 0) return;
            sb.Append('{').Append(words).Append(' ');
            foreach (var c in text)
            {
                if (TerDocument.IsPictureChar(c) && doc.Pictures.ContainsKey(c)) WritePicture(sb, doc.Pictures[c]);
                else if (c == TerDocument.PageNumber) sb.Append("{\\field{\\*\\fldinst PAGE}{\\fldrslt 1}}");
                else AppendChar(sb, c);
            }
            sb.Append('}');
        }

        void AppendChar(StringBuilder sb, char c)
        {
            switch (c)
            {
                case '\\': sb.Append("\\\\"); break;
                case '{': sb.Append("\\{"); break;
                case '}': sb.Append("\\}"); break;
                case '\t': sb.Append("\\tab "); break;
                case '\f': case '\v': sb.Append("\\'").Append(((int)c).ToString("x2")); break;
                default:
                    if (c < 32) break;
                    if (c < 128) sb.Append(c);
                    else sb.Append("\\u").Append((short)c).Append('?');
                    break;
            }
        }

        void WritePicture(StringBuilder sb, Picture pic)
        {
            var img = pic.Image;
            int w = img != null ? img.Width : 1, h = img != null ? img.Height : 1;
            sb.Append("{\\pict\\").Append(pic.Kind == "wmetafile8" ? "wmetafile8" : pic.Kind)
              .Append("\\picw").Append(w).Append("\\pich").Append(h)
              .Append("\\picwgoal").Append(pic.WidthTwips).Append("\\pichgoal").Append(pic.HeightTwips).Append("\r\n");
            for (int i = 0; i < pic.Data.Length; i++)
            {
                sb.Append(pic.Data[i].ToString("x2"));
                if (i % 64 == 63) sb.Append("\r\n");
            }
            sb.Append('}');
        }

        string CharWords(CharFmt f)
        {
            var sb = new StringBuilder();
            sb.Append("\\f").Append(FontIndex(f.Font)).Append("\\fs").Append((int)Math.Round(f.Size * scale * 2));
            if (f.Bold) sb.Append("\\b");
            if (f.Italic) sb.Append("\\i");
            if (f.Underline) sb.Append("\\ul");
            if (f.Strike) sb.Append("\\strike");
            if (!f.Color.IsEmpty) sb.Append("\\cf").Append(ColorIndex(f.Color));
            if (!f.Back.IsEmpty && !forDisplay) sb.Append("\\highlight").Append(ColorIndex(f.Back)).Append("\\chcbpat").Append(ColorIndex(f.Back));
            return sb.ToString();
        }

        static string ParaWords(ParaFmt p)
        {
            var sb = new StringBuilder();
            sb.Append(p.Align == ParaFmt.AlignCenter ? "\\qc" : p.Align == ParaFmt.AlignRight ? "\\qr" : p.Align == ParaFmt.AlignJustify ? "\\qj" : "\\ql");
            if (p.Left != 0) sb.Append("\\li").Append(p.Left);
            if (p.Right != 0) sb.Append("\\ri").Append(p.Right);
            if (p.First != 0) sb.Append("\\fi").Append(p.First);
            if (p.Before != 0) sb.Append("\\sb").Append(p.Before);
            if (p.After != 0) sb.Append("\\sa").Append(p.After);
            if (p.LineSpacing != 0) sb.Append("\\sl").Append(p.LineSpacing).Append("\\slmult1");
            if (p.BorderTop) sb.Append("\\brdrt\\brdrs\\brdrw10");
            if (p.BorderBottom) sb.Append("\\brdrb\\brdrs\\brdrw10");
            if (p.Box) sb.Append("\\box\\brdrs\\brdrw10");
            return sb.ToString();
        }

        int FontIndex(string name)
        {
            int i = fonts.FindIndex(f => string.Equals(f, name, StringComparison.OrdinalIgnoreCase));
            if (i >= 0) return i;
            fonts.Add(name);
            return fonts.Count - 1;
        }

        int ColorIndex(Color c)
        {
            int i = colors.FindIndex(x => x.ToArgb() == c.ToArgb());
            if (i >= 0) return i + 1;
            colors.Add(c);
            return colors.Count;
        }

        static string Escape(string s)
        {
            var sb = new StringBuilder();
            foreach (var c in s)
            {
                if (c == '\\' || c == '{' || c == '}') sb.Append('\\').Append(c);
                else if (c < 128) sb.Append(c);
                else sb.Append("\\u").Append((short)c).Append('?');
            }
            return sb.ToString();
        }
    }
}
