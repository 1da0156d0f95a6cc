/*
 * Carries two independent booleans, CommandCenterItemContainsDistributionResult and
 * IsContainedInDistribution, plus a trace event. Either boolean can be true while the other is
 * false.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CommandCenterItemContainsDistributionResponse
    {
        public CommandCenterItemContainsDistributionResponse()
        {
        
        }

        /// <summary>
        /// The arguments map in order to the result flag, the containment flag and the event. The
        /// two booleans share a type, so a swapped pair still compiles.
        /// </summary>
        public CommandCenterItemContainsDistributionResponse(bool commandCenterItemContainsDistributionResult, 
                                                             bool isContainedInDistribution,
                                                             IDrataliaTraceEvent eventEntity)
        {
            CommandCenterItemContainsDistributionResult = commandCenterItemContainsDistributionResult;
            IsContainedInDistribution = isContainedInDistribution;
            EventEntity = eventEntity;
        }

        public bool CommandCenterItemContainsDistributionResult { get; set; }

        public bool IsContainedInDistribution { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
