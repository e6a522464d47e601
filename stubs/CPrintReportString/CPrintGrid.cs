// Stand-in for the CPrintReportString print library (not the original), written from its callers (dbTool's
// PrintOrPreviewLv and PrintOrPreviewLvTables). It prints a ListView as a fixed-pitch text report
// through System.Drawing.Printing.PrintDocument to the default printer.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;

namespace CPrintReportString
{
    public enum PrintPreview { Print }
    public enum Align { Left, Right }
    public enum CharsPerLine { CPL80 = 80, CPL120 = 120, CPL160 = 160 }
    public enum PrintOrientation { Portrait, Landscape }
    /// <summary>Extra margin in hundredths of an inch.</summary>
    public enum MarginExtender { None = 0, OneQuarterInch = 25, OneHalfInch = 50 }

    public class PrintStructureListView
    {
        /// <summary>Index of the ListView subitem to print.</summary>
        public int Column { get; set; }
        /// <summary>The text is cut to this many characters ...</summary>
        public int NumberDataColumnChars { get; set; }
        /// <summary>... and padded to this many, on the side Alignment says.</summary>
        public int PrintColumnWidth { get; set; }
        public Align Alignment { get; set; }
    }

    public class PrintListViewCollection
    {
        internal readonly List<PrintStructureListView> Items = new List<PrintStructureListView>();
        public void Add(PrintStructureListView column) { Items.Add(column); }
    }

    public class PrintOptions
    {
        public CharsPerLine CharsPerLine { get; set; } = CharsPerLine.CPL80;
        public string ColHdr1 { get; set; } = "";
        public PrintOrientation Portrait { get; set; }
        public string Title { get; set; } = "";
        public string SubTitle { get; set; } = "";
        public PrintPreview PrintOrPreview { get; set; }
        public bool Boxed { get; set; }
        public MarginExtender LeftMarginExtender { get; set; }
        public MarginExtender RightMarginExtender { get; set; }
        public MarginExtender TopMarginExtender { get; set; }
        public MarginExtender BottomMarginExtender { get; set; }
    }

    public class CPrintGrid
    {
        /// <summary>Prints title, subtitle, ColHdr1 and one line per item on every page.</summary>
        public void PrintGrid(ListView lv, PrintListViewCollection columns, PrintOptions options)
        {
            // Rows start with a space, as ColHdr1 does in the callers, so the columns line up.
            List<string> rows = lv.Items.Cast<ListViewItem>().Select(item => " " + string.Concat(columns.Items.Select(c =>
            {
                string s = c.Column < item.SubItems.Count ? item.SubItems[c.Column].Text ?? "" : "";
                if (s.Length > c.NumberDataColumnChars) s = s.Substring(0, Math.Max(0, c.NumberDataColumnChars));
                return c.Alignment == Align.Right ? s.PadLeft(c.PrintColumnWidth) : s.PadRight(c.PrintColumnWidth);
            }))).ToList();

            using (var doc = new PrintDocument())
            {
                doc.DocumentName = options.Title;
                doc.PrintController = new StandardPrintController();
                PageSettings ps = doc.DefaultPageSettings;
                ps.Landscape = options.Portrait == PrintOrientation.Landscape;
                Margins m = ps.Margins;
                ps.Margins = new Margins(m.Left + (int)options.LeftMarginExtender, m.Right + (int)options.RightMarginExtender,
                    m.Top + (int)options.TopMarginExtender, m.Bottom + (int)options.BottomMarginExtender);

                int next = 0;
                doc.PrintPage += (s, e) =>
                {
                    // Work in points: Mono places text wrongly in the default Display unit. The margin
                    // bounds come from the paper, as Mono does not turn e.MarginBounds for landscape.
                    Graphics g = e.Graphics;
                    g.PageUnit = GraphicsUnit.Point;
                    PaperSize paper = e.PageSettings.PaperSize;
                    Margins mm = e.PageSettings.Margins;
                    float pw = e.PageSettings.Landscape ? paper.Height : paper.Width, ph = e.PageSettings.Landscape ? paper.Width : paper.Height;
                    RectangleF r = new RectangleF(mm.Left * .72f, mm.Top * .72f, (pw - mm.Left - mm.Right) * .72f, (ph - mm.Top - mm.Bottom) * .72f);
                    var fmt = StringFormat.GenericTypographic;
                    string line = new string('M', (int)options.CharsPerLine);
                    using (var font = FixedPitchFont(g, r.Width, line, fmt))
                    {
                        SizeF size = g.MeasureString(line, font, PointF.Empty, fmt);
                        float h = size.Height * 1.15f, y = r.Top;
                        foreach (string t in new[] { options.Title, options.SubTitle, "" })
                        {
                            g.DrawString(t ?? "", font, Brushes.Black, r.Left, y, fmt);
                            y += h;
                        }
                        float top = y;
                        g.DrawString(options.ColHdr1 ?? "", font, Brushes.Black, r.Left, y, fmt);
                        y += h;
                        do
                        {
                            if (next < rows.Count) g.DrawString(rows[next++], font, Brushes.Black, r.Left, y, fmt);
                            y += h;
                        } while (next < rows.Count && y + h <= r.Bottom);
                        if (options.Boxed)
                            using (var pen = new Pen(Color.Black, .5f))
                                g.DrawRectangle(pen, r.Left - h / 4, top - h / 4, size.Width + h / 2, y - top + h / 4);
                    }
                    e.HasMorePages = next < rows.Count;
                };
                doc.Print();
            }
        }

        /// <summary>A monospace font sized so that the line fills the given width, but no more.</summary>
        static Font FixedPitchFont(Graphics g, float width, string line, StringFormat fmt)
        {
            FontFamily family;
            try { family = new FontFamily("Courier New"); }
            catch (ArgumentException) { family = FontFamily.GenericMonospace; }
            Func<float, float> measure = size => { using (var f = new Font(family, size)) return g.MeasureString(line, f, PointF.Empty, fmt).Width; };
            // Mono rounds character advances, so step down until the line fits.
            float points = 10f * width / measure(10f);
            while (points > 1f && measure(points) > width) points -= .25f;
            return new Font(family, points);
        }
    }
}
