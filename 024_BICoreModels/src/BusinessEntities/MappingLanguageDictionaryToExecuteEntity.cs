/*
 * Models the language-mapping dictionary scripts that get run: MappingLanguageDictionaryEntity
 * holds one script with its last run state, LanguageMappingEntity pairs a current language with a
 * target, EnvironmentSchamaEntity pairs an environment with a schema, and
 * MappingLanguageDictionaryToExecuteEntity groups one dictionary with the mappings and
 * environments to run it against. MappingLanguageDictionaryExecutionResultEntity records a script,
 * its revert script and whether a run succeeded or what error it gave.
 */
using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class EnvironmentSchamaEntity
    {
        public string EnvironmentID { get; set; }
        public string Schema { get; set; }
        public EnvironmentSchamaEntity() { }
    }

    public class LanguageMappingEntity
    {
        /// <summary>
        /// Starts as a new LanguageCodeEntity, so CurrentLanguage is not null unless a caller
        /// assigns null.
        /// </summary>
        public LanguageCodeEntity CurrentLanguage { get; set; } = new LanguageCodeEntity();
        public string TargetLangauge { get; set; }
    }

    public class MappingLanguageDictionaryEntity
    {
        public MappingLanguageDictionaryEntity() { }

        /// <summary>
        /// Copy constructor: copies every property, including Id and the last execution status and
        /// error report; a null argument throws NullReferenceException.
        /// </summary>
        public MappingLanguageDictionaryEntity(MappingLanguageDictionaryEntity old)
        {
            this.DataSourceID = old.DataSourceID;
            this.Description = old.Description;
            this.FieldName = old.FieldName;
            this.Id = old.Id;
            this.Language = old.Language;
            this.MappingType = old.MappingType;
            this.ScriptContent = old.ScriptContent;
            this.TableDescription = old.TableDescription;
            this.TableName = old.TableName;
            this.ExecutionStatus = old.ExecutionStatus;
            this.ExecutionErrorReport = old.ExecutionErrorReport;

        }
        public string Id { get; set; }
        public string Description { get; set; }
        public string DataSourceID { get; set; }
        public string TableName { get; set; }
        public string Language { get; set; }
        public string TableDescription { get; set; }
        public MappingLanguageDictionaryType MappingType { get; set; }
        public string FieldName { get; set; }
        public string ScriptContent { get; set; }
        public MappingLanguageDictionaryStatus ExecutionStatus { get; set; } = MappingLanguageDictionaryStatus.NeverRan;
        public string ExecutionErrorReport { get; set; } = string.Empty;
        /// <summary>
        /// Copies only the editable content from e; Id, ExecutionStatus and ExecutionErrorReport
        /// are left as they were, so the entity keeps its identity and its last run result.
        /// </summary>
        public void Update(MappingLanguageDictionaryEntity e)
        {
            this.DataSourceID = e.DataSourceID;
            this.Description = e.Description;
            this.FieldName = e.FieldName;
            this.Language = e.Language;
            this.MappingType = e.MappingType;
            this.ScriptContent = e.ScriptContent;
            this.TableDescription = e.TableDescription;
            this.TableName = e.TableName;
        }
    }

    public class MappingLanguageDictionaryExecutionResultEntity
    {
        public string id { get; set; }
        public string Description { get; set; }
        public string ScriptContent { get; set; }
        public string RevertScriptContent { get; set; }
        public bool Success { get; set; }
        public string ErrorMessage { get; set; }
        public MappingLanguageDictionaryExecutionResultEntity() { }
    }

    public class MappingLanguageDictionaryToExecuteEntity
    {
        /// <summary>
        /// All three start non-null, so callers can add mappings and environments straight away.
        /// </summary>
        public MappingLanguageDictionaryEntity MappingLanguageDictionary { get; set; } = new MappingLanguageDictionaryEntity();
        public List<LanguageMappingEntity> LanguageMapping { get; set; } = new List<LanguageMappingEntity>();
        public List<EnvironmentSchamaEntity> EnvironmentsWithSchema { get; set; } = new List<EnvironmentSchamaEntity>();
    }
}
