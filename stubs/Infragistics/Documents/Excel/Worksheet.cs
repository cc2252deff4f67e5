// Stand-in for the control suite's spreadsheet model (Infragistics.Documents.Excel): worksheets,
// rows, cells, regions and print areas over ClosedXML, with 0-based row and column indexes.
// Only what the program calls.
using System;
using System.Globalization;
using ClosedXML.Excel;

namespace Infragistics.Documents.Excel
{
    /// <summary>One worksheet of a workbook.</summary>
    public class Worksheet
    {
        internal readonly Workbook Workbook;
        internal readonly IXLWorksheet Sheet;

        internal Worksheet(Workbook workbook, IXLWorksheet sheet)
        {
            Workbook = workbook;
            Sheet = sheet;
        }

        /// <summary>The rows by 0-based index; a row is there whether or not it holds anything.</summary>
        public WorksheetRowCollection Rows => new WorksheetRowCollection(this);

        /// <summary>The print settings of the worksheet.</summary>
        public PrintOptions PrintOptions => new PrintOptions(this);

        /// <summary>Hides <paramref name="count"/> rows from the 0-based row <paramref name="startIndex"/>.</summary>
        public void HideRows(int startIndex, int count)
        {
            if (startIndex < 0) throw new ArgumentOutOfRangeException(nameof(startIndex));
            if (count <= 0) return;
            Sheet.Rows(startIndex + 1, startIndex + count).Hide();
        }

        /// <summary>The cells of an A1-style address such as "G3:CX136".</summary>
        public WorksheetRegion GetRegion(string address)
        {
            if (string.IsNullOrWhiteSpace(address)) throw new ArgumentNullException(nameof(address));
            return new WorksheetRegion(this, Sheet.Range(address.Trim()));
        }
    }

    /// <summary>The rows of a worksheet.</summary>
    public class WorksheetRowCollection
    {
        private readonly Worksheet m_sheet;

        internal WorksheetRowCollection(Worksheet sheet)
        {
            m_sheet = sheet;
        }

        /// <summary>The row at a 0-based index.</summary>
        public WorksheetRow this[int index]
        {
            get
            {
                if (index < 0 || index >= XLHelper.MaxRowNumber) throw new ArgumentOutOfRangeException(nameof(index));
                return new WorksheetRow(m_sheet, index);
            }
        }
    }

    /// <summary>One row of a worksheet.</summary>
    public class WorksheetRow
    {
        private readonly Worksheet m_sheet;
        private readonly int m_index;

        internal WorksheetRow(Worksheet sheet, int index)
        {
            m_sheet = sheet;
            m_index = index;
        }

        /// <summary>The cells of the row by 0-based column index.</summary>
        public WorksheetCellCollection Cells => new WorksheetCellCollection(m_sheet, m_index);
    }

    /// <summary>The cells of one row.</summary>
    public class WorksheetCellCollection
    {
        private readonly Worksheet m_sheet;
        private readonly int m_rowIndex;

        internal WorksheetCellCollection(Worksheet sheet, int rowIndex)
        {
            m_sheet = sheet;
            m_rowIndex = rowIndex;
        }

        /// <summary>The cell at a 0-based column index.</summary>
        public WorksheetCell this[int columnIndex]
        {
            get
            {
                if (columnIndex < 0 || columnIndex >= XLHelper.MaxColumnNumber)
                    throw new ArgumentOutOfRangeException(nameof(columnIndex));
                return new WorksheetCell(m_sheet, m_sheet.Sheet.Cell(m_rowIndex + 1, columnIndex + 1));
            }
        }
    }

    /// <summary>One cell: its value, its formula and its format.</summary>
    public class WorksheetCell
    {
        private readonly Worksheet m_sheet;
        private readonly IXLCell m_cell;

        internal WorksheetCell(Worksheet sheet, IXLCell cell)
        {
            m_sheet = sheet;
            m_cell = cell;
        }

        /// <summary>
        /// The cell's value: Nothing when empty, a String, a Double for numbers, a DateTime,
        /// a Boolean, or the error text; for a formula, its calculated result. Setting it
        /// replaces any formula.
        /// </summary>
        public object Value
        {
            get
            {
                XLCellValue value = m_cell.Value;
                switch (value.Type)
                {
                    case XLDataType.Blank: return null;
                    case XLDataType.Boolean: return value.GetBoolean();
                    case XLDataType.Number: return value.GetNumber();
                    case XLDataType.Text: return value.GetText();
                    case XLDataType.DateTime: return value.GetDateTime();
                    case XLDataType.TimeSpan: return value.GetTimeSpan();
                    default: return value.ToString(CultureInfo.InvariantCulture);
                }
            }
            set
            {
                // ClosedXML gives a date a date format when the cell has none.
                m_cell.Value = value == null || value is DBNull
                    ? Blank.Value
                    : XLCellValue.FromObject(value, CultureInfo.InvariantCulture);
            }
        }

        /// <summary>Sets an Excel formula written as in the formula bar, e.g. "=5*60*0.01".</summary>
        public void ApplyFormula(string formula)
        {
            if (string.IsNullOrWhiteSpace(formula)) throw new ArgumentNullException(nameof(formula));
            string text = formula.Trim();
            if (text.StartsWith("=", StringComparison.Ordinal)) text = text.Substring(1);
            m_cell.FormulaA1 = text;
        }

        /// <summary>The cell's own format.</summary>
        public WorksheetCellFormat CellFormat => new WorksheetCellFormat(m_sheet.Workbook, m_cell.Style);
    }

    /// <summary>A rectangle of cells.</summary>
    public class WorksheetRegion
    {
        internal readonly Worksheet Worksheet;
        internal readonly IXLRange Range;

        internal WorksheetRegion(Worksheet worksheet, IXLRange range)
        {
            Worksheet = worksheet;
            Range = range;
        }
    }

    /// <summary>Print settings of a worksheet.</summary>
    public class PrintOptions
    {
        private readonly Worksheet m_sheet;

        internal PrintOptions(Worksheet sheet)
        {
            m_sheet = sheet;
        }

        /// <summary>The worksheet's print areas.</summary>
        public PrintAreaCollection PrintAreas => new PrintAreaCollection(m_sheet);
    }

    /// <summary>The print areas of a worksheet, kept in the workbook as its Print_Area name.</summary>
    public class PrintAreaCollection
    {
        private readonly Worksheet m_sheet;

        internal PrintAreaCollection(Worksheet sheet)
        {
            m_sheet = sheet;
        }

        /// <summary>Adds a region of this worksheet to the printed part.</summary>
        public void Add(WorksheetRegion region)
        {
            if (region == null) throw new ArgumentNullException(nameof(region));
            if (region.Worksheet.Sheet != m_sheet.Sheet)
                throw new ArgumentException("The region belongs to another worksheet.", nameof(region));
            IXLRangeAddress address = region.Range.RangeAddress;
            m_sheet.Sheet.PageSetup.PrintAreas.Add(address.FirstAddress.RowNumber, address.FirstAddress.ColumnNumber,
                address.LastAddress.RowNumber, address.LastAddress.ColumnNumber);
        }
    }
}
