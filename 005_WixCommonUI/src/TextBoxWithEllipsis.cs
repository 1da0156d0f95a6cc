using System.Windows.Controls;

namespace Wix.Common.UI
{
    /// <summary>
    /// Text box for long values such as paths and addresses.
    /// </summary>
    public class TextBoxWithEllipsis : TextBox
    {
    }
}
