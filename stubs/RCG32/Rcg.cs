// Stand-in for the native RTF generator RCG32.dll: managed functions of the same names that build
// an RTF document (A4, header and footer, tables, fonts, colours, an embedded picture, page fields
// and page breaks) and save it as RTF text. Each function returns -1 for an unknown document id.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;

namespace RCG32
{
    public static class Rcg
    {
        private const int CENTER = 1, RIGHT = 2;
        private const int BOLD = 2;
        private const int NUMPAGES = 2;
        private const int BREAK_PAGE = 2;

        private sealed class Doc
        {
            public readonly StringBuilder Text = new StringBuilder();
            public readonly List<string> Fonts = new List<string>();
            public readonly List<int> Colors = new List<int>();
            public string Align = "\\ql";
            public int Font, Size = 12, Color = -1;
            public bool Bold, InCell;
            public readonly StringBuilder RowDefinition = new StringBuilder();
            public int RowRight;

            public int FontIndex(string face)
            {
                if (!Fonts.Contains(face)) Fonts.Add(face);
                return Fonts.IndexOf(face);
            }

            /// <summary>Index in the colour table, which starts with the automatic colour.</summary>
            public int ColorIndex(int colorRef)
            {
                if (!Colors.Contains(colorRef)) Colors.Add(colorRef);
                return Colors.IndexOf(colorRef) + 1;
            }

            public void Paragraph(string align)
            {
                Align = align;
                Text.Append(InCell ? "\\pard\\intbl" : "\\pard").Append(Align).Append(' ');
            }
        }

        private static readonly Dictionary<int, Doc> docs = new Dictionary<int, Doc>();
        private static int nextId = 1;

        private static Doc Get(int docid)
        {
            lock (docs)
            {
                Doc d;
                return docs.TryGetValue(docid, out d) ? d : null;
            }
        }

        public static int RcgNewDoc()
        {
            lock (docs)
            {
                Doc d = new Doc();
                d.FontIndex("Times New Roman");
                docs.Add(nextId, d);
                return nextId++;
            }
        }

        public static int RcgEndDoc(int docid)
        {
            lock (docs) return docs.Remove(docid) ? 0 : -1;
        }

        public static int RcgInitSect(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Text.Append("\\sectd ");
            return 0;
        }

        public static int RcgParaFlags(int docid, int flags)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Paragraph((flags & CENTER) != 0 ? "\\qc" : (flags & RIGHT) != 0 ? "\\qr" : "\\ql");
            return 0;
        }

        public static int RcgResetParaProp(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Paragraph("\\ql");
            return 0;
        }

        public static int RcgResetTextProp(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Font = 0;
            d.Size = 12;
            d.Bold = false;
            d.Color = -1;
            return 0;
        }

        public static int RcgBeginSectText(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Paragraph("\\ql");
            return 0;
        }

        /// <summary>Font for the following text; style bit 2 is bold, setReset 0 takes the style away.</summary>
        public static int RcgTextFont(int docid, string typeface, int pointSize, int style, int setReset)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Font = d.FontIndex(typeface);
            d.Size = pointSize;
            d.Bold = setReset != 0 && (style & BOLD) != 0;
            return 0;
        }

        /// <summary>Colour of the following text, as a Windows colour value (0x00BBGGRR).</summary>
        public static int RcgTextColor(int docid, int curColor, int foreground)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Color = curColor;
            return 0;
        }

        /// <summary>Text in the current font and colour; a line break starts a new paragraph (a new line in a cell).</summary>
        public static int RcgInsertText(int docid, string text)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            StringBuilder t = d.Text;
            t.Append("{\\f").Append(d.Font).Append("\\fs").Append(2 * d.Size);
            if (d.Bold) t.Append("\\b");
            if (d.Color >= 0) t.Append("\\cf").Append(d.ColorIndex(d.Color));
            t.Append(' ');
            string lineBreak = d.InCell ? "\\line " : "\\par ";
            foreach (char c in (text ?? "").Replace("\r\n", "\n"))
            {
                if (c == '\n') t.Append(lineBreak);
                else if (c == '\\' || c == '{' || c == '}') t.Append('\\').Append(c);
                else if (c > 127) t.Append("\\u").Append((short)c).Append('?');
                else t.Append(c);
            }
            t.Append('}');
            return 0;
        }

        public static int RcgSaveFile(int docid, string outFile)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            StringBuilder rtf = new StringBuilder("{\\rtf1\\ansi\\ansicpg1252\\deff0{\\fonttbl");
            for (int i = 0; i < d.Fonts.Count; i++) rtf.Append("{\\f").Append(i).Append("\\froman ").Append(d.Fonts[i]).Append(";}");
            rtf.Append("}{\\colortbl;");
            foreach (int c in d.Colors) rtf.AppendFormat("\\red{0}\\green{1}\\blue{2};", c & 0xFF, (c >> 8) & 0xFF, (c >> 16) & 0xFF);
            rtf.Append("}\\paperw11906\\paperh16838\\margl1247\\margr1247\\margt1417\\margb1134 ");
            rtf.Append(d.Text).Append("\\par}");
            File.WriteAllText(outFile, rtf.ToString(), Encoding.ASCII);
            return 0;
        }

        /// <summary>Embeds the picture file (as PNG) at the given size in twips; linked pictures are not offered.</summary>
        public static int RcgInsertPictFile(int docid, string file, int width, int height, int linked)
        {
            Doc d = Get(docid);
            if (d == null || linked != 0) return -1;
            byte[] png;
            Size pixels;
            using (Image image = Image.FromFile(file))
            using (MemoryStream stream = new MemoryStream())
            {
                image.Save(stream, ImageFormat.Png);
                png = stream.ToArray();
                pixels = image.Size;
            }
            d.Text.AppendFormat("{{\\pict\\pngblip\\picw{0}\\pich{1}\\picwgoal{2}\\pichgoal{3} ", pixels.Width, pixels.Height, width, height);
            foreach (byte b in png) d.Text.Append(b.ToString("x2"));
            d.Text.Append('}');
            return 0;
        }

        public static int RcgInsertPageField(int docid, int InsertPageNo)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            string field = InsertPageNo == NUMPAGES ? "NUMPAGES" : "PAGE";
            d.Text.Append("{\\field{\\*\\fldinst ").Append(field).Append("}{\\fldrslt 1}}");
            return 0;
        }

        /// <summary>Header (1) or footer (5) of every page; 2/6 first page, 3/7 left, 4/8 right pages.</summary>
        public static int RcgBeginHdrFtr(int docid, int HdrFtrType)
        {
            Doc d = Get(docid);
            string[] groups = { "header", "headerf", "headerl", "headerr", "footer", "footerf", "footerl", "footerr" };
            if (d == null || HdrFtrType < 1 || HdrFtrType > groups.Length) return -1;
            d.Text.Append("{\\").Append(groups[HdrFtrType - 1]).Append(' ');
            d.Paragraph("\\ql");
            return 0;
        }

        public static int RcgEndHdrFtr(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Text.Append("\\par}");
            return 0;
        }

        /// <summary>Starts a table row: left indent and cell margin in twips, a minimum height when not 0.</summary>
        public static int RcgBeginTableRow(int docid, int indent, int heigth, int just, int IsHdr, int CellMargin)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.RowDefinition.Length = 0;
            d.RowDefinition.Append("\\trowd\\trgaph").Append(CellMargin).Append("\\trleft").Append(indent);
            if (heigth != 0) d.RowDefinition.Append("\\trrh").Append(heigth);
            if (IsHdr != 0) d.RowDefinition.Append("\\trhdr");
            d.RowRight = indent;
            return 0;
        }

        /// <summary>Adds a cell to the row: width in twips, background colour, border widths in points.</summary>
        public static int RcgNextCellInfo(int docid, int width, int valign, int shading,
            int BackColor, int LeftWidth, int RightWidth, int TopWidth, int BotWidth, int MergeFlags)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            StringBuilder r = d.RowDefinition;
            string[] sides = { "l", "r", "t", "b" };
            int[] widths = { LeftWidth, RightWidth, TopWidth, BotWidth };
            for (int i = 0; i < 4; i++)
                if (widths[i] > 0) r.Append("\\clbrdr").Append(sides[i]).Append("\\brdrs\\brdrw").Append(15 * widths[i]);
            r.Append("\\clcbpat").Append(d.ColorIndex(BackColor));
            d.RowRight += width;
            r.Append("\\cellx").Append(d.RowRight);
            return 0;
        }

        public static int RcgBeginCellText(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            if (d.RowDefinition.Length > 0)
            {
                d.Text.Append(d.RowDefinition).Append(' ');
                d.RowDefinition.Length = 0;
            }
            d.InCell = true;
            d.Paragraph(d.Align);
            return 0;
        }

        public static int RcgEndCellText(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Text.Append("\\cell ");
            return 0;
        }

        public static int RcgEndTableRow(int docid)
        {
            Doc d = Get(docid);
            if (d == null) return -1;
            d.Text.Append("\\row ");
            d.InCell = false;
            d.Paragraph(d.Align);
            return 0;
        }

        public static int RcgInsertBreak(int docid, int BreakType)
        {
            Doc d = Get(docid);
            if (d == null || BreakType != BREAK_PAGE) return -1;
            d.Text.Append("\\page ");
            return 0;
        }
    }
}
