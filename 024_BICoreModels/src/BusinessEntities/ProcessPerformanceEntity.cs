/*
 * Holds a process's query limits as plain integers: query timeout, maximum records and the record
 * count to optimize for.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessPerformanceEntity : IProcessPerformance
    {
        public ProcessPerformanceEntity()
        {
        }

        #region Implementation of IProcessPerformance

        public int QueryTimeout { get; set; }
        public int MaximumRecords { get; set; }
        public int OptimizeForRecords { get; set; }

        #endregion
    }
}
