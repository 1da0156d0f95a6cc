// Stand-in for BusyIndicator (a WPF busy overlay; not served here): BusyMask as a plain control. The
// wizard only places it in its window and sets nothing on it, so it draws nothing.
using System.Windows.Controls;

namespace BusyIndicator
{
    public class BusyMask : Control
    {
    }
}
