/*
 * Describes a whole report view: a translated name and page title, a header, sections with a
 * separate ordering list, page setup, open behaviour, and prompt and selection page IDs. Every
 * list stays null until it is set.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ReportViewEntity
    {
        public string Id { get; set; }
        public List<TranslatedContent> Name { get; set; }
        public HeaderEntity Header { get; set; }
        public List<TranslatedContent> PageTitle { get; set; }
        public List<SectionEntity> Sections { get; set; }
        public List<string> SectionsOrder { get; set; }
        public ReportPageSetupEntity PageSetup { get; set; }
        public OnOpenType OnOpen { get; set; }
        public string PromptID { get; set; }
        public string SelectionPageID { get; set; }
        public string Version { get; set; }

        public ReportViewEntity()
        {
        }
    }
}
