// Stand-in for the .docx reading of the SubSystems TE control ("Tern"): the text, character and
// paragraph formatting, page breaks, merge fields and page setup of word/document.xml become a
// TerDocument.
using System;
using System.Drawing;
using System.Globalization;
using System.IO.Compression;
using System.Linq;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace SubSystems.TE
{
    internal static class DocxReader
    {
        static readonly XNamespace W = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
        static readonly Regex mergeField = new Regex("MERGEFIELD\\s+(\"(?<n>[^\"]*)\"|(?<n>[^\\s\\\\]+))", RegexOptions.IgnoreCase);

        public static TerDocument Read(string path)
        {
            XDocument xml;
            using (var zip = ZipFile.OpenRead(path))
            using (var stream = zip.GetEntry("word/document.xml").Open())
                xml = XDocument.Load(stream);
            var doc = new TerDocument();
            doc.Paras.Clear();
            var body = xml.Root.Element(W + "body");
            foreach (var p in body.Descendants(W + "p")) ReadPara(doc, p);
            var sect = body.Element(W + "sectPr");
            if (sect != null)
            {
                var s = doc.Sections[0];
                var size = sect.Element(W + "pgSz");
                if (size != null)
                {
                    s.PaperWidth = Int(size, "w", s.PaperWidth);
                    s.PaperHeight = Int(size, "h", s.PaperHeight);
                    s.Landscape = (string)size.Attribute(W + "orient") == "landscape";
                }
                var mar = sect.Element(W + "pgMar");
                if (mar != null)
                {
                    s.MarginLeft = Int(mar, "left", s.MarginLeft); s.MarginRight = Int(mar, "right", s.MarginRight);
                    s.MarginTop = Int(mar, "top", s.MarginTop); s.MarginBottom = Int(mar, "bottom", s.MarginBottom);
                }
            }
            doc.EnsureOne();
            return doc;
        }

        static int Int(XElement e, string name, int fallback)
        {
            int v;
            var a = e.Attribute(W + name);
            return a != null && int.TryParse(a.Value, NumberStyles.Integer, CultureInfo.InvariantCulture, out v) ? v : fallback;
        }

        static void ReadPara(TerDocument doc, XElement p)
        {
            var para = new Para();
            var jc = p.Element(W + "pPr")?.Element(W + "jc");
            string align = jc != null ? (string)jc.Attribute(W + "val") : null;
            para.Fmt.Align = align == "center" ? ParaFmt.AlignCenter : align == "right" || align == "end" ? ParaFmt.AlignRight : align == "both" ? ParaFmt.AlignJustify : ParaFmt.AlignLeft;
            if (p.Element(W + "pPr")?.Element(W + "numPr") != null) para.Fmt.Bullet = 1;
            string instr = null;
            bool inResult = false;
            foreach (var e in p.Descendants().Where(x => x.Name == W + "r" || x.Name == W + "fldSimple"))
            {
                if (e.Name == W + "fldSimple")
                {
                    var m = mergeField.Match((string)e.Attribute(W + "instr") ?? "");
                    if (m.Success) Add(para, TerFields.Open + m.Groups["n"].Value + TerFields.Close, Fmt(e.Element(W + "r"), doc));
                    continue;
                }
                if (e.Ancestors(W + "fldSimple").Any()) continue;
                var fld = e.Element(W + "fldChar");
                if (fld != null)
                {
                    string type = (string)fld.Attribute(W + "fldCharType");
                    if (type == "begin") instr = "";
                    else if (type == "separate") inResult = mergeField.IsMatch(instr ?? "");
                    else if (type == "end")
                    {
                        var m = mergeField.Match(instr ?? "");
                        if (m.Success) Add(para, TerFields.Open + m.Groups["n"].Value + TerFields.Close, Fmt(e, doc));
                        instr = null;
                        inResult = false;
                    }
                    continue;
                }
                if (e.Element(W + "instrText") != null) { instr += e.Element(W + "instrText").Value; continue; }
                if (inResult) continue;
                foreach (var c in e.Elements())
                {
                    if (c.Name == W + "t") Add(para, c.Value, Fmt(e, doc));
                    else if (c.Name == W + "tab") Add(para, "\t", Fmt(e, doc));
                    else if (c.Name == W + "br" && (string)c.Attribute(W + "type") == "page")
                    {
                        Close(doc, para);
                        var brk = new Para();
                        brk.Runs.Add(new Run(TerDocument.PageBreak.ToString(), Fmt(e, doc)));
                        doc.Paras.Add(brk);
                        para = new Para { Fmt = para.Fmt.Clone() };
                    }
                }
            }
            Close(doc, para);
        }

        static void Close(TerDocument doc, Para para)
        {
            if (para.Runs.Count == 0) para.Runs.Add(new Run("", doc.DefaultChar.Clone()));
            para.Normalize();
            doc.Paras.Add(para);
        }

        static void Add(Para para, string text, CharFmt fmt)
        {
            para.Runs.Add(new Run(text, fmt));
        }

        static CharFmt Fmt(XElement run, TerDocument doc)
        {
            var f = doc.DefaultChar.Clone();
            var pr = run != null ? run.Element(W + "rPr") : null;
            if (pr == null) return f;
            Func<string, bool> on = n => pr.Element(W + n) != null && (string)pr.Element(W + n).Attribute(W + "val") != "0" && (string)pr.Element(W + n).Attribute(W + "val") != "false";
            f.Bold = on("b"); f.Italic = on("i"); f.Strike = on("strike");
            f.Underline = pr.Element(W + "u") != null && (string)pr.Element(W + "u").Attribute(W + "val") != "none";
            var sz = pr.Element(W + "sz");
            int half;
            if (sz != null && int.TryParse((string)sz.Attribute(W + "val"), out half)) f.Size = half / 2f;
            var font = pr.Element(W + "rFonts");
            if (font != null && font.Attribute(W + "ascii") != null) f.Font = (string)font.Attribute(W + "ascii");
            var color = pr.Element(W + "color");
            int rgb;
            if (color != null && int.TryParse((string)color.Attribute(W + "val"), NumberStyles.HexNumber, null, out rgb)) f.Color = Color.FromArgb(rgb >> 16 & 255, rgb >> 8 & 255, rgb & 255);
            return f;
        }
    }
}
