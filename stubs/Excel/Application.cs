// Stand-in for Microsoft Excel's automation server ("Excel.Application"), which the code makes
// late bound with CreateObject. There is no COM here: Visual Basic's CreateObject under Mono finds
// this class by its ProgId attribute in the assemblies beside the program. Only the members that
// the code calls are here; a workbook is a ClosedXML workbook and is saved as a real .xlsx file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using ClosedXML.Excel;

namespace Excel {

    [ProgId("Excel.Application")]
    [ComVisible(true)]
    public class Application {

        private readonly Workbooks workbooks;
        private int sheetsInNewWorkbook = 1;

        public Application() {
            workbooks = new Workbooks(this);
        }

        public Workbooks Workbooks {
            get { return workbooks; }
        }

        /// <summary>Number of sheets a workbook gets from Workbooks.Add; Excel takes 1 to 255.</summary>
        public int SheetsInNewWorkbook {
            get { return sheetsInNewWorkbook; }
            set {
                if (value < 1 || value > 255) {
                    throw new COMException("Unable to set the SheetsInNewWorkbook property of the Application class");
                }
                sheetsInNewWorkbook = value;
            }
        }

        /// <summary>The sheets of the active workbook.</summary>
        public Sheets Worksheets {
            get { return ActiveWorkbook.Worksheets; }
        }

        /// <summary>All cells of the active sheet; Cells(row, column) is one cell.</summary>
        public Range Cells {
            get { return ActiveWorkbook.ActiveSheet.Cells; }
        }

        /// <summary>Closes every workbook without saving, as Excel does when it quits.</summary>
        public void Quit() {
            workbooks.CloseAll();
        }

        internal Workbook ActiveWorkbook {
            get {
                Workbook book = workbooks.Active;
                if (book == null) {
                    throw new COMException("No workbook is open.");
                }
                return book;
            }
        }
    }

    public class Workbooks {

        private readonly Application application;
        private readonly List<Workbook> books = new List<Workbook>();

        internal Workbooks(Application application) {
            this.application = application;
        }

        internal Workbook Active { get; set; }

        /// <summary>Adds a new workbook with SheetsInNewWorkbook sheets and makes it the active one.</summary>
        public Workbook Add() {
            Workbook book = new Workbook(this, application.SheetsInNewWorkbook, books.Count + 1);
            books.Add(book);
            Active = book;
            return book;
        }

        /// <summary>The workbook at a 1-based position, or by name.</summary>
        public Workbook this[object Index] {
            get {
                if (Index is string) {
                    foreach (Workbook book in books) {
                        if (string.Equals(book.Name, (string)Index, StringComparison.OrdinalIgnoreCase)) {
                            return book;
                        }
                    }
                    throw new COMException("Subscript out of range");
                }
                int position = Convert.ToInt32(Index);
                if (position < 1 || position > books.Count) {
                    throw new COMException("Subscript out of range");
                }
                return books[position - 1];
            }
        }

        internal void Remove(Workbook book) {
            books.Remove(book);
            if (Active == book) {
                Active = books.Count > 0 ? books[books.Count - 1] : null;
            }
        }

        internal void CloseAll() {
            foreach (Workbook book in books.ToArray()) {
                book.Close(false);
            }
        }
    }

    public class Workbook {

        private readonly Workbooks owner;
        private readonly XLWorkbook book = new XLWorkbook();
        private readonly Sheets sheets;

        internal Workbook(Workbooks owner, int sheetCount, int number) {
            this.owner = owner;
            Name = "Book" + number;
            sheets = new Sheets(this);
            for (int i = 1; i <= sheetCount; i++) {
                sheets.Add(new Worksheet(this, book.Worksheets.Add("Sheet" + i)));
            }
            ActiveSheet = sheets[1];
        }

        internal string Name { get; private set; }

        internal Worksheet ActiveSheet { get; set; }

        public Sheets Worksheets {
            get { return sheets; }
        }

        /// <summary>
        /// Closes the workbook. With SaveChanges true it is first saved, as .xlsx content, to
        /// Filename (the name is taken as given, whatever its extension).
        /// </summary>
        public void Close(object SaveChanges = null, object Filename = null) {
            bool save = SaveChanges != null && !(SaveChanges is Missing) && Convert.ToBoolean(SaveChanges);
            string fileName = Filename == null || Filename is Missing ? null : Convert.ToString(Filename);
            if (save) {
                if (string.IsNullOrEmpty(fileName)) {
                    throw new COMException("The workbook has no file name to be saved under.");
                }
                using (MemoryStream content = new MemoryStream()) {
                    book.SaveAs(content);
                    File.WriteAllBytes(fileName, content.ToArray());
                }
            }
            book.Dispose();
            owner.Remove(this);
        }

        internal void Activate(Worksheet sheet) {
            ActiveSheet = sheet;
            owner.Active = this;
        }
    }

    public class Sheets {

        private readonly Workbook book;
        private readonly List<Worksheet> items = new List<Worksheet>();

        internal Sheets(Workbook book) {
            this.book = book;
        }

        internal void Add(Worksheet sheet) {
            items.Add(sheet);
        }

        /// <summary>The sheet at a 1-based position, or by name.</summary>
        public Worksheet this[object Index] {
            get {
                if (Index is string) {
                    foreach (Worksheet sheet in items) {
                        if (string.Equals(sheet.Name, (string)Index, StringComparison.OrdinalIgnoreCase)) {
                            return sheet;
                        }
                    }
                    throw new COMException("Subscript out of range");
                }
                int position = Convert.ToInt32(Index);
                if (position < 1 || position > items.Count) {
                    throw new COMException("Subscript out of range");
                }
                return items[position - 1];
            }
        }
    }

    public class Worksheet {

        private readonly Workbook book;
        private readonly IXLWorksheet sheet;

        internal Worksheet(Workbook book, IXLWorksheet sheet) {
            this.book = book;
            this.sheet = sheet;
        }

        internal string Name {
            get { return sheet.Name; }
        }

        internal Range Cells {
            get { return new Range(sheet, 1, 1); }
        }

        /// <summary>Makes this the active sheet, the one Application.Cells writes to.</summary>
        public void Select() {
            book.Activate(this);
        }
    }

    /// <summary>
    /// Cells from a top-left cell (Application.Cells starts at A1); Range(row, column) is the cell
    /// at that offset, counted from 1 as in Excel. Value and Font act on the top-left cell.
    /// </summary>
    public class Range {

        private readonly IXLWorksheet sheet;
        private readonly int row;
        private readonly int column;

        internal Range(IXLWorksheet sheet, int row, int column) {
            this.sheet = sheet;
            this.row = row;
            this.column = column;
        }

        public Range this[object RowIndex, object ColumnIndex] {
            get {
                return new Range(sheet, row + Convert.ToInt32(RowIndex) - 1, column + Convert.ToInt32(ColumnIndex) - 1);
            }
        }

        private IXLCell Cell {
            get { return sheet.Cell(row, column); }
        }

        /// <summary>The value of the top-left cell; an empty cell reads as Nothing.</summary>
        public object Value {
            get {
                IXLCell cell = Cell;
                return cell.IsEmpty() ? null : cell.Value;
            }
            set {
                IXLCell cell = Cell;
                if (value == null || value is DBNull) {
                    cell.Clear(XLClearOptions.Contents);
                } else {
                    cell.Value = value;
                }
            }
        }

        public Font Font {
            get { return new Font(Cell.Style.Font); }
        }
    }

    public class Font {

        private readonly IXLFont font;

        internal Font(IXLFont font) {
            this.font = font;
        }

        public bool Bold {
            get { return font.Bold; }
            set { font.Bold = value; }
        }
    }
}
