/*
 * Holds an integer Action and a Prompt string for opening a process; the prompt defaults to empty.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessOnOpenEntity : IProcessOnOpen
    {
        public ProcessOnOpenEntity()
        {
        }

        public string Prompt { get; set; } = string.Empty;

        #region Implementation of IProcessOnOpen

        public int Action { get; set; }

        #endregion
    }
}
