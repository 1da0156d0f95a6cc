/*
 * Adds script text to the EntityBase fields for an IScript.
 */
using BICoreModels.Interfaces;


namespace BICoreModels.BusinessEntities
{
    public class ScriptEntity : EntityBase, IScript
    {
        public string ScriptContent { get; set; }
    }
}
