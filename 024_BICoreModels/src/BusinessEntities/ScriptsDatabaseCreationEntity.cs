/*
 * Describes a database object to create: its type, name, description and target database, with the
 * fields, indexes, triggers and variables that go with it. The three lists and the Variables
 * dictionary start null, so they must be assigned before items are added.
 */
using BICoreModels.Interfaces;

using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ScriptsDatabaseCreationEntity : IScriptsDatabaseCreation
    {
        public Guid? Id { get; set; }
        public ScriptsDbType Type { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public string Database { get; set; }
        public List<IScriptsDatabaseCreationField> Fields { get; set; }
        public List<IScriptsDatabaseCreationIndex> Indexes { get; set; }
        public List<IScriptsDatabaseCreationTrigger> Triggers { get; set; }
        public Dictionary<string, string> Variables { get; set; }
    }
}
