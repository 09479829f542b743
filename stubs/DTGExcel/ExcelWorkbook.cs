// Stand-in for DTG.Excel (DTGExcel.dll): an .xls workbook is read with ExcelDataReader, and each worksheet hands its cells over as a DataTable.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using ExcelDataReader;

namespace DTG.Excel
{
    public class ExcelWorkbook
    {
        /// <summary>The licence code given; the stand-in reads without one.</summary>
        public static string LicenseCode { get; private set; }
        public static void SetLicenseCode(string code) { LicenseCode = code; }

        public List<ExcelWorksheet> Worksheets { get; } = new List<ExcelWorksheet>();

        public static ExcelWorkbook ReadXLS(string fileName)
        {
            var book = new ExcelWorkbook();
            using (var stream = File.Open(fileName, FileMode.Open, FileAccess.Read))
            using (var reader = ExcelReaderFactory.CreateBinaryReader(stream))
            {
                do
                {
                    var cells = new DataTable(reader.Name);
                    while (reader.Read())
                    {
                        while (cells.Columns.Count < reader.FieldCount) cells.Columns.Add();
                        var row = cells.NewRow();
                        for (int i = 0; i < reader.FieldCount; i++) row[i] = reader.GetValue(i) ?? DBNull.Value;
                        cells.Rows.Add(row);
                    }
                    book.Worksheets.Add(new ExcelWorksheet(cells));
                } while (reader.NextResult());
            }
            return book;
        }
    }

    public class ExcelWorksheet
    {
        private readonly DataTable cells;
        internal ExcelWorksheet(DataTable cells) { this.cells = cells; }
        public string Name { get { return cells.TableName; } }
        public DataTable WriteToDataTable() { return cells.Copy(); }
    }
}
