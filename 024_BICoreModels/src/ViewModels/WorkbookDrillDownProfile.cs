/*
 * A workbook profile with one more flag, for whether a total row is shown.
 */
using BICoreModels.Enums;

namespace BICoreModels.ViewModels
{
    public class WorkbookDrillDownProfile : WorkbookProfile
    {
        public WorkbookDrillDownProfile() { }

        public bool IsDisplayTotalRow { get; set; }
    }
}
