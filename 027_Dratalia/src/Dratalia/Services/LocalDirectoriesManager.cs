/*
 * Resolves the application's documents folder. It picks a folder name from the application mode
 * and places it under the Personal special folder, or under CommonApplicationData when that path
 * is empty. It creates the folder if it is missing and returns the full path.
 */
using System;
using DirectoriesManager = Dratalia.Interfaces.ILocalDirectoriesManager;
using IO=System.IO;

namespace Dratalia.Services
{
    public class LocalDirectoriesManager : DirectoriesManager
    {
        public string MyDocumentsDirectory()
        {
            // Only the SEI mode gets its own folder name; every other mode shares "Dratalia".
            string folderName = BICoreModels.ApplicationSettings.ApplicationMode == BICoreModels.ApplicationMode.SEI ? "SEI" : "Dratalia";
            string baseDir = string.IsNullOrEmpty(Environment.GetFolderPath(Environment.SpecialFolder.Personal)) ? Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) : Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            string destination = IO.Path.Combine(baseDir, folderName);

            // Creating the folder here means callers can write into the returned path straight
            // away.
            if (!IO.Directory.Exists(destination))
            {
                IO.Directory.CreateDirectory(destination);
            }
            return destination;
        }
    }
}
