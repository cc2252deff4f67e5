// Stand-in for the control suite's spreadsheet model (Infragistics.Documents.Excel.Sorting): the sort
// condition the program builds. Only what the program calls.
namespace Infragistics.Documents.Excel.Sorting
{
    /// <summary>Sort directions.</summary>
    public enum SortDirection
    {
        Ascending
    }

    /// <summary>A rule for ordering the cells of a sorted region.</summary>
    public abstract class SortCondition
    {
        internal SortCondition() { }
    }

    /// <summary>Orders cells by their values in a direction.</summary>
    public class OrderedSortCondition : SortCondition
    {
        /// <summary>A condition ordering values in <paramref name="sortDirection"/>.</summary>
        public OrderedSortCondition(SortDirection sortDirection)
        {
            SortDirection = sortDirection;
        }

        internal SortDirection SortDirection { get; }
    }
}
