// Stand-in for the control suite's spreadsheet model (Infragistics.Documents.Excel): cell formats,
// fills and colours, read from and written to ClosedXML cell styles. Only what the program calls.
using System;
using System.Collections.Generic;
using System.Drawing;
using ClosedXML.Excel;

namespace Infragistics.Documents.Excel
{
    /// <summary>Fill patterns the program draws besides solid fills.</summary>
    public enum FillPatternStyle
    {
        ThinDiagonalStripe
    }

    /// <summary>The format of one cell.</summary>
    public class WorksheetCellFormat
    {
        private readonly Workbook m_workbook;
        private readonly IXLStyle m_style;

        internal WorksheetCellFormat(Workbook workbook, IXLStyle style)
        {
            m_workbook = workbook;
            m_style = style;
        }

        /// <summary>
        /// The cell's fill: a <see cref="CellFillPattern"/> for solid and patterned fills, another
        /// kind of <see cref="CellFill"/> when the cell has no fill.
        /// </summary>
        public CellFill Fill
        {
            get { return CellFill.FromStyle(m_style.Fill, m_workbook.Book); }
            set
            {
                if (value == null) throw new ArgumentNullException(nameof(value));
                value.ApplyTo(m_style.Fill);
            }
        }
    }

    /// <summary>How a cell's background is filled.</summary>
    public abstract class CellFill
    {
        internal CellFill() { }

        /// <summary>A fill of one colour.</summary>
        public static CellFill CreateSolidFill(Color color)
        {
            return new CellFillPattern(new WorkbookColorInfo(color), color, XLFillPatternValues.Solid);
        }

        /// <summary>A pattern drawn in <paramref name="patternColor"/> over a background.</summary>
        public static CellFill CreatePatternFill(WorkbookColorInfo backgroundColorInfo, Color patternColor, FillPatternStyle patternStyle)
        {
            if (backgroundColorInfo == null) throw new ArgumentNullException(nameof(backgroundColorInfo));
            return new CellFillPattern(backgroundColorInfo, patternColor, ToClosedXml(patternStyle));
        }

        internal abstract void ApplyTo(IXLFill fill);

        internal static CellFill FromStyle(IXLFill fill, XLWorkbook book)
        {
            if (fill.PatternType == XLFillPatternValues.None) return NoFill.Instance;
            Color? patternColor = WorkbookColorInfo.Resolve(fill.PatternColor, book);
            return new CellFillPattern(new WorkbookColorInfo(WorkbookColorInfo.Resolve(fill.BackgroundColor, book)),
                patternColor ?? Color.Black, fill.PatternType);
        }

        private static XLFillPatternValues ToClosedXml(FillPatternStyle style)
        {
            switch (style)
            {
                case FillPatternStyle.ThinDiagonalStripe: return XLFillPatternValues.LightUp;
                default: throw new ArgumentOutOfRangeException(nameof(style));
            }
        }

        /// <summary>A cell without a fill.</summary>
        private sealed class NoFill : CellFill
        {
            internal static readonly NoFill Instance = new NoFill();

            internal override void ApplyTo(IXLFill fill)
            {
                fill.PatternType = XLFillPatternValues.None;
            }
        }
    }

    /// <summary>A solid or patterned fill: a background colour, and a pattern in another colour.</summary>
    public sealed class CellFillPattern : CellFill
    {
        private readonly Color m_patternColor;
        private readonly XLFillPatternValues m_patternType;

        internal CellFillPattern(WorkbookColorInfo backgroundColorInfo, Color patternColor, XLFillPatternValues patternType)
        {
            BackgroundColorInfo = backgroundColorInfo;
            m_patternColor = patternColor;
            m_patternType = patternType;
        }

        /// <summary>The colour behind the pattern; for a solid fill, the fill's colour.</summary>
        public WorkbookColorInfo BackgroundColorInfo { get; }

        internal override void ApplyTo(IXLFill fill)
        {
            Color? background = BackgroundColorInfo.Color;
            fill.PatternType = m_patternType;
            fill.BackgroundColor = background.HasValue ? XLColor.FromColor(background.Value) : XLColor.NoColor;
            // For a solid fill, ClosedXML writes the background colour as the fill's colour.
            fill.PatternColor = XLColor.FromColor(m_patternType == XLFillPatternValues.Solid && background.HasValue ? background.Value : m_patternColor);
            fill.PatternType = m_patternType;
        }
    }

    /// <summary>A colour as a workbook stores it.</summary>
    public sealed class WorkbookColorInfo
    {
        private static Dictionary<int, Color> s_namedColors;

        internal WorkbookColorInfo(Color? color)
        {
            Color = color.HasValue ? Named(color.Value) : (Color?)null;
        }

        /// <summary>The colour, or Nothing when the workbook gives none (automatic).</summary>
        public Color? Color { get; }

        /// <summary>The RGB colour of a ClosedXML colour; theme colours are looked up in the workbook's theme.</summary>
        internal static Color? Resolve(XLColor color, XLWorkbook book)
        {
            if (color == null || !color.HasValue) return null;
            try
            {
                switch (color.ColorType)
                {
                    case XLColorType.Theme: return book.Theme.ResolveThemeColor(color.ThemeColor).Color;
                    default: return color.Color;
                }
            }
            catch (Exception)
            {
                // An indexed colour that means "system colour" has no RGB value of its own.
                return null;
            }
        }

        /// <summary>
        /// A colour read from a file carries no name, and System.Drawing compares names: give it the
        /// name of the web colour with the same ARGB, so that it equals e.g. Color.LightBlue.
        /// </summary>
        private static Color Named(Color color)
        {
            if (color.IsNamedColor) return color;
            if (s_namedColors == null)
            {
                var named = new Dictionary<int, Color>();
                foreach (KnownColor known in Enum.GetValues(typeof(KnownColor)))
                {
                    Color candidate = System.Drawing.Color.FromKnownColor(known);
                    if (!candidate.IsSystemColor && !named.ContainsKey(candidate.ToArgb()))
                        named.Add(candidate.ToArgb(), candidate);
                }
                s_namedColors = named;
            }
            return s_namedColors.TryGetValue(color.ToArgb(), out Color match) ? match : color;
        }
    }
}
