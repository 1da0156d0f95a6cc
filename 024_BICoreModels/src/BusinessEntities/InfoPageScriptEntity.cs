/*
 * Describes a script info page by ID, title, description and DSID, with the controls it shows;
 * Controls stays null until assigned.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class InfoPageScriptEntity
    {
        public string ID { get; set; }
        public string Title { get; set; }
        public string Description { get; set; }
        public string DSID { get; set; }
        public List<ScriptControlEntity> Controls { get; set; }

        public InfoPageScriptEntity() { }
    }
}
