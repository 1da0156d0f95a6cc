/*
 * Returns a deletion result flag and a trace event together with two report lists. One list holds
 * uninstall-template object reports, and the other holds uninstall-template script reports under
 * SpecialScripReports.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class DeleteSelectedObjectsResponse
    {
        public DeleteSelectedObjectsResponse()
        { 
        
        }

        /// <summary>
        /// Takes the flag, the event, then the object reports and the script reports. The two lists
        /// have different element types, so swapping them fails to compile, and both lists are
        /// stored without copying.
        /// </summary>
        public DeleteSelectedObjectsResponse(bool deleteSelectedObjectsResult, 
                                             IDrataliaTraceEvent eventEntity,
                                             List<UninstallTemplateObjectReportEntity> reports,
                                             List<UninstallTemplateScriptReportEntity> specialScripReports)
        {
            DeleteSelectedObjectsResult = deleteSelectedObjectsResult;
            EventEntity = eventEntity;
            Reports = reports;
            SpecialScripReports = specialScripReports;
        }

        public bool DeleteSelectedObjectsResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public List<UninstallTemplateObjectReportEntity> Reports { get; set; }

        public List<UninstallTemplateScriptReportEntity> SpecialScripReports { get; set; }
    }
}
