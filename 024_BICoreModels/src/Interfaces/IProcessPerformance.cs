/*
 * Query limits for a process: timeout, maximum records and optimize-for records, all ints.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessPerformance
    {
        int QueryTimeout { get; set; }

        int MaximumRecords { get; set; }

        int OptimizeForRecords { get; set; }
    }
}
