// Stand-in for the control suite's spreadsheet model (Infragistics.Documents.Excel): the workbook,
// loaded from and saved to .xlsx through ClosedXML. Only what the program calls.
using System;
using System.IO;
using ClosedXML.Excel;

namespace Infragistics.Documents.Excel
{
    /// <summary>File formats a workbook is saved in; the program asks only for .xlsx.</summary>
    public enum WorkbookFormat
    {
        Excel2007
    }

    /// <summary>A workbook held in memory as a ClosedXML workbook.</summary>
    public class Workbook
    {
        internal readonly XLWorkbook Book;

        /// <summary>An empty workbook with one worksheet.</summary>
        public Workbook()
        {
            Book = new XLWorkbook();
            Book.AddWorksheet("Sheet1");
        }

        private Workbook(XLWorkbook book)
        {
            Book = book;
        }

        /// <summary>Reads an .xlsx file into memory; the file is not kept open.</summary>
        public static Workbook Load(string fileName)
        {
            // ClosedXML reads the loaded package again when saving, so it gets a copy in memory
            // that lives as long as the workbook.
            var copy = new MemoryStream(File.ReadAllBytes(fileName));
            return new Workbook(new XLWorkbook(copy));
        }

        /// <summary>The format <see cref="Save"/> writes (.xlsx, the only one there is).</summary>
        public void SetCurrentFormat(WorkbookFormat format)
        {
            CurrentFormat = format;
        }

        internal WorkbookFormat CurrentFormat { get; private set; } = WorkbookFormat.Excel2007;

        /// <summary>The worksheets in tab order, 0-based.</summary>
        public WorksheetCollection Worksheets => new WorksheetCollection(this);

        /// <summary>Writes the workbook to the stream in the current format, with the formulas'
        /// results stored beside them so readers that do not calculate see the figures.</summary>
        public void Save(Stream stream)
        {
            if (stream == null) throw new ArgumentNullException(nameof(stream));
            Book.SaveAs(stream, new SaveOptions { EvaluateFormulasBeforeSaving = true });
            stream.Flush();
        }
    }

    /// <summary>The worksheets of a workbook.</summary>
    public class WorksheetCollection
    {
        private readonly Workbook m_workbook;

        internal WorksheetCollection(Workbook workbook)
        {
            m_workbook = workbook;
        }

        /// <summary>The worksheet at a 0-based tab position.</summary>
        public Worksheet this[int index]
        {
            get
            {
                if (index < 0 || index >= m_workbook.Book.Worksheets.Count)
                    throw new ArgumentOutOfRangeException(nameof(index));
                return new Worksheet(m_workbook, m_workbook.Book.Worksheet(index + 1));
            }
        }
    }
}
