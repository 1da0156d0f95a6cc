/*
 * Builds a TABLESAMPLE clause from a sample number and PERCENT_ROWS, optionally with SYSTEM and a
 * repeat seed.
 */
namespace BICoreModels.Interfaces
{
    public interface ITableSample : IStatement
    {
        void Add(int sample_number, PERCENT_ROWS pr);
        void Add(SYSTEM system, int sample_number, PERCENT_ROWS pr);
        void Add(int sample_number, PERCENT_ROWS pr, int repeat_seed);
        void Add(SYSTEM system, int sample_number, PERCENT_ROWS pr, int repeat_seed);
    }
}
