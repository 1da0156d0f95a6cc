/*
 * A process trigger: its TriggerType, a description and the script ID it refers to.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessTrigger
    {
        TriggerType TriggerType { get; set; }

        string Description { get; set; }

        string ScriptID { get; set; }
    }
}
