// Stands in for the Windows Script Host Object Model (IWshRuntimeLibrary COM interop): WshShell with its
// special folders and CreateShortcut. The shortcut is written as a small text file.
using System;
using System.IO;

namespace IWshRuntimeLibrary
{
    public class WshShell
    {
        private readonly WshCollection _specialFolders = new WshCollection();

        public WshCollection SpecialFolders
        {
            get { return _specialFolders; }
        }

        // Returns a new, unsaved shortcut for the given file name.
        public object CreateShortcut(string PathLink)
        {
            return new WshShortcut(PathLink);
        }
    }

    // Special folders by name. "AllUsersPrograms" is a folder under the user's home
    // (~/.local/share/applications); other names give an empty string.
    public class WshCollection
    {
        public string this[object Index]
        {
            get
            {
                if (string.Equals(Convert.ToString(Index), "AllUsersPrograms", StringComparison.OrdinalIgnoreCase))
                    return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "applications");
                return string.Empty;
            }
        }
    }

    public class WshShortcut
    {
        private readonly string _fullName;

        internal WshShortcut(string fullName)
        {
            _fullName = fullName;
        }

        public string TargetPath { get; set; }
        public int WindowStyle { get; set; }
        public string IconLocation { get; set; }
        public string Description { get; set; }
        public string WorkingDirectory { get; set; }

        // Writes the shortcut file (one "Name=value" line per setting). The folder must exist.
        public void Save()
        {
            File.WriteAllLines(_fullName, new string[] {
                "[Shortcut]",
                "TargetPath=" + TargetPath,
                "WorkingDirectory=" + WorkingDirectory,
                "IconLocation=" + IconLocation,
                "Description=" + Description,
                "WindowStyle=" + WindowStyle
            });
        }
    }
}
