/*
 * Adds a lookup of the configured installer language to the shared registry helper.
 */
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    public interface IExcelAddinRegistryUtilities : IRegistryUtilities
    {
        string GetLanguage();
    }
}
