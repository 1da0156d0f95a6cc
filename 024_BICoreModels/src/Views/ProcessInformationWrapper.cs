using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Groups a process item with its folders; both are taken from the constructor as passed.
    /// </summary>
    public class ProcessInformationWrapper
    {
        /// <summary>
        /// Gets and sets the process views.
        /// </summary>
        public CommandCenterView Process { get; set; }

        /// <summary>
        /// Gets and sets the folders.
        /// </summary>
        public List<CommandCenterView> Folders { get; set; }

        /// <summary>
        /// The list is stored by reference, so a later change to it shows through Folders.
        /// </summary>
        public ProcessInformationWrapper(CommandCenterView process, List<CommandCenterView> folders)
        {
            Process = process;
            Folders = folders;
        }
    }
}
