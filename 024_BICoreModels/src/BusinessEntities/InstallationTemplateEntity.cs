/*
 * Holds a template's special scripts and its installation objects, and offers lookups over the
 * objects by ID and type.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class InstallationTemplateEntity
    {

        public List<InstallationTemplateScriptEntity> SpecialScripts { get; set; } = new List<InstallationTemplateScriptEntity>();
        public List<InstallationObjectEntity> InstallationObjects { get; set; } = new List<InstallationObjectEntity>();

        /// <summary>
        /// IDs must match exactly, including case, and the type must match as well, so the same ID
        /// under another type does not count.
        /// </summary>
        public bool ObjectExistsInTemplate(string id, InstallationObjectType type)
        {
            return InstallationObjects.Any(e => e.ID == id && e.Type == type);
        }
        /// <summary>
        /// Returns the first match, or null when there is none, so callers must check the result.
        /// </summary>
        public InstallationObjectEntity TryGetObjectInTemplate(string id, InstallationObjectType type)
        {
            return InstallationObjects.FirstOrDefault(e => e.ID == id && e.Type == type);
        }
        /// <summary>
        /// Returns the first object with this ID whose type is either Prompt or Process, whichever
        /// comes first in the list.
        /// </summary>
        public InstallationObjectEntity TryGetAProcessOrAPrompt(string id)
        {
            return InstallationObjects.FirstOrDefault(e => e.ID == id && (e.Type== InstallationObjectType.Prompt || e.Type == InstallationObjectType.Process));
        }

        public InstallationObjectEntity TryGetObjectInTemplateThatIsActive(string id, InstallationObjectType type, bool active)
        {
            return InstallationObjects.FirstOrDefault(e => e.ID == id && e.Type == type && e.IsActive==active);
        }
    }
}
