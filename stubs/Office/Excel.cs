/*
 * Stand-in for Microsoft Excel through Office interop (Microsoft.Office.Interop.Excel), which needs
 * Excel and COM. The members the code calls: an application holding workbooks, each with sheets of
 * cells; Workbook.SaveAs writes a real .xlsx file through the EPPlus package.
 * New Application() or CreateObject("Excel.Application") makes one.
 */
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using OfficeOpenXml;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlSaveAsAccessMode { xlExclusive = 3 }

    [ComVisible(true), ProgId("Excel.Application")]
    public class Application
    {
        public bool Visible { get; set; }
        public Workbooks Workbooks { get; } = new Workbooks();
        /// <summary>Closes every workbook without saving.</summary>
        public void Quit() => Workbooks.Books.Clear();
    }

    public class Workbooks
    {
        internal readonly List<Workbook> Books = new List<Workbook>();

        /// <summary>A new workbook with one empty sheet.</summary>
        public Workbook Add()
        {
            var book = new Workbook(this);
            Books.Add(book);
            return book;
        }

        /// <summary>Workbooks are numbered from 1.</summary>
        public Workbook this[object Index] => Books[System.Convert.ToInt32(Index) - 1];
    }

    public class Workbook
    {
        readonly Workbooks owner;
        internal Workbook(Workbooks owner) { this.owner = owner; Worksheets = new Sheets(); Worksheets.Add(); }
        public Sheets Worksheets { get; }

        /// <summary>Writes the sheets in their order as an .xlsx file.</summary>
        public void SaveAs(object FileName, XlSaveAsAccessMode AccessMode)
        {
            using (var package = new ExcelPackage())
            {
                foreach (var sheet in Worksheets.List)
                {
                    var ws = package.Workbook.Worksheets.Add(sheet.Name);
                    foreach (var cell in sheet.Values) ws.Cells[cell.Key.Item1, cell.Key.Item2].Value = cell.Value;
                }
                package.SaveAs(new FileInfo((string)FileName));
            }
        }

        public void Close(object SaveChanges = null) => owner.Books.Remove(this);
    }

    public class Sheets
    {
        internal readonly List<Worksheet> List = new List<Worksheet>();
        int made;

        /// <summary>A new sheet, put before the first (active) one.</summary>
        public object Add()
        {
            var sheet = new Worksheet("Sheet" + ++made);
            List.Insert(0, sheet);
            return sheet;
        }

        /// <summary>Sheets are numbered from 1.</summary>
        public object this[object Index] => List[System.Convert.ToInt32(Index) - 1];
    }

    public class Worksheet
    {
        internal Worksheet(string name) { Name = name; Cells = new Range(this); }
        internal readonly string Name;
        internal readonly Dictionary<(int, int), object> Values = new Dictionary<(int, int), object>();
        /// <summary>All cells of the sheet; Cells(row, column) is one cell, numbered from 1.</summary>
        public Range Cells { get; }
    }

    public class Range
    {
        readonly Worksheet sheet;
        internal Range(Worksheet sheet) { this.sheet = sheet; }

        public object this[object RowIndex, object ColumnIndex]
        {
            get => sheet.Values.TryGetValue((System.Convert.ToInt32(RowIndex), System.Convert.ToInt32(ColumnIndex)), out var v) ? v : null;
            set => sheet.Values[(System.Convert.ToInt32(RowIndex), System.Convert.ToInt32(ColumnIndex))] = value;
        }
    }
}
