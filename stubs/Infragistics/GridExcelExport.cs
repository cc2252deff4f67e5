// Stand-in for the control suite's grid-to-Excel exporter, written only from how the program's screens
// call it: it writes the grid's visible columns (captions as headers) and rows to an .xlsx file through ClosedXML.
using System;
using System.ComponentModel;
using System.IO;
using System.Linq;
using ClosedXML.Excel;

namespace Infragistics.Win.UltraWinGrid.ExcelExport
{
    public class InitializeColumnEventArgs : EventArgs
    {
        public InitializeColumnEventArgs(UltraGridColumn column) { Column = column; FrameworkFormatStr = column.Format; }
        public UltraGridColumn Column { get; }
        /// <summary>The column's .NET format.</summary>
        public string FrameworkFormatStr { get; }
        /// <summary>The Excel number format the column's cells get; none when left empty.</summary>
        public string ExcelFormatStr { get; set; }
    }

    /// <summary>Exports a grid's visible band-0 columns and rows, each parent row followed by its visible child rows.</summary>
    public class UltraGridExcelExporter : Component
    {
        public UltraGridExcelExporter() { }
        public UltraGridExcelExporter(IContainer container) { container?.Add(this); }
        public event EventHandler<InitializeColumnEventArgs> InitializeColumn;

        public void Export(UltraGrid grid, string fileName)
        {
            FileStream stream;
            try { stream = new FileStream(fileName, FileMode.Create, FileAccess.Write, FileShare.None); }
            catch (IOException ex) when (!(ex is FileNotFoundException) && !(ex is DirectoryNotFoundException) && !(ex is PathTooLongException))
            { throw new IOException("The process cannot access the file '" + fileName + "' because it is being used by another process.", ex); }
            using (stream)
            using (var book = new XLWorkbook())
            {
                var sheet = book.Worksheets.Add("Sheet1");
                var formats = grid.DisplayLayout.Bands.ToDictionary(b => b, b => b.Columns.Where(c => !c.Hidden).OrderBy(c => c.Header.VisiblePosition)
                    .Select(c => { var e = new InitializeColumnEventArgs(c); InitializeColumn?.Invoke(this, e); return (Column: c, Format: e.ExcelFormatStr); }).ToList());
                int row = 1;
                void Write(UltraGridBand band, System.Collections.Generic.IEnumerable<UltraGridRow> rows)
                {
                    var cols = formats[band];
                    for (int i = 0; i < cols.Count; i++) sheet.Cell(row, i + 1 + band.Index).Value = cols[i].Column.Header.Caption;
                    sheet.Row(row).Style.Font.Bold = true; row++;
                    foreach (var r in rows.Where(x => !x.Hidden))
                    {
                        for (int i = 0; i < cols.Count; i++)
                        {
                            var cell = sheet.Cell(row, i + 1 + band.Index);
                            // A drop-down column exports the text it shows, not the value behind it.
                            var v = cols[i].Column.ValueList != null ? UltraGrid.DisplayText(r.Cells[cols[i].Column]) : r.Cells[cols[i].Column].Value;
                            cell.Value = v == null || v is DBNull ? Blank.Value : v is string || v is bool || v is DateTime || v is TimeSpan || (v is IConvertible && !(v is char)) ? XLCellValue.FromObject(v) : v.ToString();
                            if (!string.IsNullOrEmpty(cols[i].Format)) cell.Style.NumberFormat.Format = cols[i].Format;
                        }
                        row++;
                        foreach (var child in band.ChildBands) { var kids = child.RowsOf(r); if (kids.Count > 0) Write(child, kids); }
                    }
                }
                if (grid.DisplayLayout.Bands.Count > 0) Write(grid.DisplayLayout.Bands[0], grid.Rows);
                sheet.Columns().AdjustToContents();
                book.SaveAs(stream);
            }
        }
    }
}
