// Stand-in for RecednChecker.FolderDialog of the maker's checker library (RecednChecker.dll):
// GetDirectory(title, path) lets the user pick a folder (003_RECDN2KH/src/inputFolderBox.vb:53) and
// gives its path, or "" when the user cancels.
using System.Windows.Forms;

namespace RecednChecker
{
    public static class FolderDialog
    {
        public static string GetDirectory(string title, string path)
        {
            using (FolderBrowserDialog dialog = new FolderBrowserDialog())
            {
                dialog.Description = title;
                dialog.SelectedPath = path;
                return dialog.ShowDialog() == DialogResult.OK ? dialog.SelectedPath : "";
            }
        }
    }
}
