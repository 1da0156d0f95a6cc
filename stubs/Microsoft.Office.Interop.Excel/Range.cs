// Stand-in for Excel's object model (Microsoft.Office.Interop.Excel). Excel itself can't be had:
// a Range here is a cell that keeps what is written to it.
namespace Microsoft.Office.Interop.Excel
{
    public class Range
    {
        public object Formula { get; set; }
    }
}
