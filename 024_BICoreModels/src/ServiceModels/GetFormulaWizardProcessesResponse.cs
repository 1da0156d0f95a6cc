/*
 * Returns a list of command-center entities as process entities, with a success flag and a trace
 * event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetFormulaWizardProcessesResponse
    /// </summary>
    public class GetFormulaWizardProcessesResponse
    {
        /// <summary>
        /// With only a parameterless constructor, the flag starts false and the list and event
        /// start null until set.
        /// </summary>
        public bool GetFormulaWizardProcessesResult { get; set; }
        public List<CommandCenterEntity> ProcessEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }

        /// <summary>
        /// Constructor
        /// </summary>
        public GetFormulaWizardProcessesResponse()
        {

        }
    }
}
