using System.Collections.Generic;
using System.IO;
using System.Linq;
using OfficeOpenXml;

namespace TigerKinLib.mEPPlus
{
    /// <summary>Excel workbooks through EPPlus.</summary>
    public static class EPPlustExtension
    {
        /// <summary>
        /// Writes the columns to the sheet of the workbook (made if missing; an existing sheet of
        /// that name is cleared first): each inner list is one column, under a title row when titles
        /// are given.
        /// </summary>
        public static void ExportExcel(string file, string sheet, List<List<string>> columns, List<string> titles)
        {
            using (var package = new ExcelPackage(new FileInfo(file)))
            {
                var ws = package.Workbook.Worksheets[sheet] ?? package.Workbook.Worksheets.Add(sheet);
                if (ws.Dimension != null) ws.Cells[ws.Dimension.Address].Clear();
                int firstRow = 1;
                if (titles != null)
                {
                    for (int j = 0; j < titles.Count; j++) ws.Cells[1, j + 1].Value = titles[j];
                    firstRow = 2;
                }
                for (int j = 0; j < columns.Count; j++)
                    for (int i = 0; i < columns[j].Count; i++)
                        ws.Cells[firstRow + i, j + 1].Value = columns[j][i];
                package.Save();
            }
        }

        /// <summary>The names of the workbook's sheets, in order.</summary>
        public static List<string> ReadAllTableName(string file)
        {
            using (var package = new ExcelPackage(new FileInfo(file)))
                return package.Workbook.Worksheets.Select(ws => ws.Name).ToList();
        }

        /// <summary>The sheet's rows as the text of their cells, from the first row and column in use to the last.</summary>
        public static List<List<string>> ReadExcelSheet(string file, string sheet)
        {
            using (var package = new ExcelPackage(new FileInfo(file)))
            {
                var ws = package.Workbook.Worksheets[sheet] ?? throw new KeyNotFoundException($"no sheet {sheet} in {file}");
                var rows = new List<List<string>>();
                if (ws.Dimension == null) return rows;
                for (int r = ws.Dimension.Start.Row; r <= ws.Dimension.End.Row; r++)
                {
                    var row = new List<string>();
                    for (int c = ws.Dimension.Start.Column; c <= ws.Dimension.End.Column; c++) row.Add(ws.Cells[r, c].Text);
                    rows.Add(row);
                }
                return rows;
            }
        }
    }
}
