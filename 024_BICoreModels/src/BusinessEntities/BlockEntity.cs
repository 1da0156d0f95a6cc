/*
 * Tracks block loading state: a token, a count, the current block, and defaults of 1 block to load
 * and a size of 5000.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class BlockEntity : IBlock
    {
        public string Token { get; set; }
        public int Count { get; set; }
        public int Current { get; set; }

        public int DefaultBlockToload { get; set; } = 1;
        public int Size { get; set; } = 5000;
    }
}
