// Stand-in for the Crystal Reports renderer: a report takes its data source (a DataTable) and lays it out as a plain
// table (title, column headings, one line per row) that it prints on the chosen printer or exports to PDF. The .rpt
// layout itself is not read; the report definition has the five sections every Crystal report starts with.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using CrystalDecisions.Shared;

namespace CrystalDecisions.Shared
{
    public enum ExportFormatType
    {
        NoFormat, CrystalReport, RichText, WordForWindows, Excel, PortableDocFormat, HTML32, HTML40, ExcelRecord,
        Text, CharacterSeparatedValues, TabSeperatedText, EditableRTF, Xml, RPTR, ExcelWorkbook
    }

    public class ExportOptions { }

    public class RequestContext { }
}

namespace CrystalDecisions.ReportSource
{
    public interface ICachedReport
    {
        bool IsCacheable { get; set; }
        bool ShareDBLogonInfo { get; set; }
        TimeSpan CacheTimeOut { get; set; }
        CrystalDecisions.CrystalReports.Engine.ReportDocument CreateReport();
        string GetCustomizedCacheKey(RequestContext request);
    }

    public static class CachedReportConstants
    {
        /// <summary>The stand-in's cache lifetime for cached reports.</summary>
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromHours(6);
    }
}

namespace CrystalDecisions.CrystalReports.Engine
{
    public enum AreaSectionKind { ReportHeader = 1, PageHeader = 2, GroupHeader = 3, Detail = 4, GroupFooter = 5, PageFooter = 7, ReportFooter = 8 }

    public class Section
    {
        internal Section(string name, AreaSectionKind kind) { Name = name; Kind = kind; }
        public string Name { get; private set; }
        public AreaSectionKind Kind { get; private set; }
    }

    public class Sections
    {
        private readonly List<Section> list;
        internal Sections(List<Section> list) { this.list = list; }
        public Section this[int index] { get { return list[index]; } }
        public int Count { get { return list.Count; } }
    }

    public class ReportDefinition
    {
        public Sections Sections { get; } = new Sections(new List<Section>
        {
            new Section("Section1", AreaSectionKind.ReportHeader), new Section("Section2", AreaSectionKind.PageHeader),
            new Section("Section3", AreaSectionKind.Detail), new Section("Section4", AreaSectionKind.ReportFooter),
            new Section("Section5", AreaSectionKind.PageFooter),
        });
    }

    public class PrintOptions
    {
        /// <summary>Empty means the system's default printer.</summary>
        public string PrinterName { get; set; } = "";
    }

    public class ReportDocument : Component
    {
        private DataTable data;
        private bool loaded;

        public ReportDefinition ReportDefinition { get; } = new ReportDefinition();
        public PrintOptions PrintOptions { get; } = new PrintOptions();
        public bool IsLoaded { get { return loaded; } }
        public string FileName { get; private set; } = "";

        public void Load() { loaded = true; }
        public void Load(string filename)
        {
            if (!File.Exists(filename)) throw new LoadSaveReportException("Load report failed: " + filename);
            FileName = filename;
            loaded = true;
        }

        /// <summary>Unloads the report and lets go of its data.</summary>
        public void Close() { data = null; loaded = false; }

        public void SetDataSource(object dataSource)
        {
            var ds = dataSource as DataSet;
            var dv = dataSource as DataView;
            // A DataSet supplies only its first table here, whereas Crystal Reports matches the
            // set's tables to the report's tables by name.
            data = ds != null ? ds.Tables[0] : dv != null ? dv.ToTable() : dataSource as DataTable;
            if (data == null) throw new ArgumentException("Unsupported data source " + dataSource);
        }

        protected virtual string Title { get { return Path.GetFileNameWithoutExtension(FileName); } }

        /// <summary>The report as text lines: title, headings, a rule, then one line per row.</summary>
        public IList<string> Lines()
        {
            if (!loaded) throw new LoadSaveReportException("Load report failed.");
            var lines = new List<string> { Title, "" };
            if (data == null) return lines;
            var cols = data.Columns.Cast<DataColumn>().ToList();
            var rows = data.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted)
                .Select(r => cols.Select(c => Convert.ToString(r[c], CultureInfo.CurrentCulture)).ToArray()).ToList();
            var width = cols.Select((c, i) => Math.Min(30, rows.Select(r => r[i].Length).Concat(new[] { c.ColumnName.Length }).Max())).ToArray();
            Func<string[], string> line = cells => string.Join("  ", cells.Select((s, i) => (s.Length > width[i] ? s.Substring(0, width[i]) : s).PadRight(width[i]))).TrimEnd();
            lines.Add(line(cols.Select(c => c.ColumnName).ToArray()));
            lines.Add(new string('-', width.Sum() + 2 * Math.Max(0, width.Length - 1)));
            lines.AddRange(rows.Select(line));
            return lines;
        }

        private const int LinesPerPage = 60;

        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            var lines = Lines();
            int pages = (lines.Count + LinesPerPage - 1) / LinesPerPage;
            int first = startPageN > 0 ? startPageN : 1, last = endPageN > 0 ? Math.Min(endPageN, pages) : pages;
            using (var doc = new PrintDocument())
            using (var font = new Font(FontFamily.GenericMonospace, 9f))
            {
                if (PrintOptions.PrinterName.Length > 0) doc.PrinterSettings.PrinterName = PrintOptions.PrinterName;
                doc.PrinterSettings.Copies = (short)Math.Max(1, nCopies);
                doc.PrinterSettings.Collate = collated;
                doc.DocumentName = Title;
                int page = first;
                doc.PrintPage += (s, e) =>
                {
                    float y = e.MarginBounds.Top;
                    foreach (string text in lines.Skip((page - 1) * LinesPerPage).Take(LinesPerPage))
                    {
                        e.Graphics.DrawString(text, font, Brushes.Black, e.MarginBounds.Left, y);
                        y += font.GetHeight(e.Graphics);
                    }
                    e.HasMorePages = ++page <= last;
                };
                doc.Print();
            }
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            // This stub writes only PDF, whereas Crystal Reports also exports to the other listed
            // formats such as Word, Excel and rich text.
            if (formatType != ExportFormatType.PortableDocFormat)
                throw new NotSupportedException("Export format " + formatType + " is not supported by this renderer.");
            File.WriteAllBytes(fileName, Pdf(Lines()));
        }

        /// <summary>A PDF of the lines in 9 pt Courier, 60 lines to a Letter page.</summary>
        private static byte[] Pdf(IList<string> lines)
        {
            var objs = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", null, "<< /Type /Font /Subtype /Type1 /BaseFont /Courier >>" };
            var kids = new List<string>();
            for (int p = 0; p * LinesPerPage < Math.Max(1, lines.Count); p++)
            {
                var sb = new StringBuilder("BT /F1 9 Tf 11 TL 40 752 Td\n");
                foreach (string l in lines.Skip(p * LinesPerPage).Take(LinesPerPage))
                    sb.Append('(').Append(l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                sb.Append("ET");
                objs.Add("<< /Length " + Encoding.GetEncoding(28591).GetByteCount(sb.ToString()) + " >>\nstream\n" + sb + "\nendstream");
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " + objs.Count + " 0 R >>");
                kids.Add(objs.Count + " 0 R");
            }
            objs[1] = "<< /Type /Pages /Kids [" + string.Join(" ", kids) + "] /Count " + kids.Count + " >>";
            var enc = Encoding.GetEncoding(28591);
            var ms = new MemoryStream();
            var offsets = new List<long>();
            Action<string> write = s => { var b = enc.GetBytes(s); ms.Write(b, 0, b.Length); };
            write("%PDF-1.4\n");
            for (int i = 0; i < objs.Count; i++) { offsets.Add(ms.Position); write((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
            long xref = ms.Position;
            write("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n");
            foreach (long o in offsets) write(o.ToString("D10") + " 00000 n \n");
            write("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return ms.ToArray();
        }
    }

    /// <summary>The base of the classes the report designer generates; a report takes its name from its resource.</summary>
    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; } = "";
        public virtual bool NewGenerator { get; set; }
        public virtual string FullResourceName { get; set; } = "";
        protected override string Title { get { return Path.GetFileNameWithoutExtension(ResourceName); } }
    }

    public class LoadSaveReportException : Exception
    {
        public LoadSaveReportException(string message) : base(message) { }
    }
}
