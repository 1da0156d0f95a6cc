/*
 * Links a trigger of a given TriggerType to a script id and a description; both strings default to
 * empty.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTriggerEntity : IProcessTrigger
    {
        public ProcessTriggerEntity()
        {
        }

        public string ScriptID { get; set; } = string.Empty;

        public string Description { get; set; } = string.Empty;

        #region Implementation of IProcessTrigger

        public TriggerType TriggerType { get; set; }

        #endregion
    }
}
