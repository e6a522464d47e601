// Stand-in for Microsoft.Office.Interop.Excel, the Excel interop assembly. It is not Excel: it keeps
// the values put in the cells of one worksheet, and SaveAs writes them as tab-separated text lines.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace Microsoft.Office.Interop.Excel
{
    public interface Application
    {
        int SheetsInNewWorkbook { get; set; }
        bool DisplayAlerts { get; set; }
        Application Application { get; }
        Workbooks Workbooks { get; }
        Workbook ActiveWorkbook { get; }
        Sheets Worksheets { get; }
        Range Cells { get; }
        void Quit();
    }

    public class ApplicationClass : Application
    {
        internal Workbook Active;
        public ApplicationClass() { Workbooks = new Workbooks(this); }
        public int SheetsInNewWorkbook { get; set; } = 1;
        public bool DisplayAlerts { get; set; } = true;
        public Application Application => this;
        public Workbooks Workbooks { get; }
        public Workbook ActiveWorkbook => Active;
        public Sheets Worksheets { get { Book(); return new Sheets(); } }
        public Range Cells => new Range(Book(), 0, 0);
        public void Quit() { Active = null; }
        Workbook Book() { return Active ?? throw new InvalidOperationException("No workbook is open."); }
    }

    public class Workbooks
    {
        readonly ApplicationClass app;
        internal Workbooks(ApplicationClass app) { this.app = app; }
        public Workbook Add() { return app.Active = new Workbook(app); }
    }

    public class Workbook
    {
        readonly ApplicationClass app;
        internal readonly Dictionary<Tuple<int, int>, object> Values = new Dictionary<Tuple<int, int>, object>();
        internal Workbook(ApplicationClass app) { this.app = app; }

        /// <summary>Writes rows 1..max, columns 1..max as tab-separated lines; unset cells are empty.</summary>
        public void SaveAs(string fileName)
        {
            // Writes tab-separated text whatever the file name's extension, unlike Excel, whose
            // SaveAs saves a workbook in its own file format by default.
            int rows = Values.Keys.Select(k => k.Item1).DefaultIfEmpty(0).Max();
            int cols = Values.Keys.Select(k => k.Item2).DefaultIfEmpty(0).Max();
            File.WriteAllLines(fileName, Enumerable.Range(1, rows).Select(r => string.Join("\t",
                Enumerable.Range(1, cols).Select(c => Values.TryGetValue(Tuple.Create(r, c), out var v) ? Convert.ToString(v) : ""))));
        }

        public void Close() { Values.Clear(); if (app.Active == this) app.Active = null; }
    }

    public class Sheets
    {
        internal Sheets() { }
        public Worksheet this[int index] => index == 1 ? new Worksheet() : throw new ArgumentOutOfRangeException(nameof(index));
    }

    public class Worksheet
    {
        /// <summary>
        /// Does nothing, unlike Excel, where Select makes this sheet the selected one.
        /// </summary>
        public void Select() { }
    }

    public class Range
    {
        readonly Workbook book;
        readonly Tuple<int, int> cell;
        internal Range(Workbook book, int row, int column) { this.book = book; cell = Tuple.Create(row, column); }
        public Range this[int row, int column] => new Range(book, row, column);
        public object Value
        {
            get { return book.Values.TryGetValue(cell, out var v) ? v : null; }
            set { book.Values[cell] = value; }
        }
    }
}
