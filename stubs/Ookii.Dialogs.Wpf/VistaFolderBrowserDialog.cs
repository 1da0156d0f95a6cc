// Stand-in for Ookii.Dialogs.Wpf (not served here): VistaFolderBrowserDialog as a plain one. It shows
// the framework's folder browser, starting at SelectedPath, and keeps the folder the user picks.
using System.Windows.Forms;

namespace Ookii.Dialogs.Wpf
{
    public class VistaFolderBrowserDialog
    {
        public string SelectedPath { get; set; }

        public bool? ShowDialog()
        {
            using var dialog = new FolderBrowserDialog { SelectedPath = SelectedPath ?? string.Empty, ShowNewFolderButton = true };
            if (dialog.ShowDialog() != DialogResult.OK)
            {
                return false;
            }
            SelectedPath = dialog.SelectedPath;
            return true;
        }
    }
}
