/*
 * Carries prompt values together with their column metadata. A null metadata list leaves MetaData
 * null; otherwise it is copied into an array.
 */
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class PromptStructure
    {
        public SQLInfoColumnEntity[] MetaData { get; set; }

        public PromptValueEntity[] Data { get; set; }

        public PromptStructure()
        {
        }

        public PromptStructure(PromptValueEntity[] data, IList<SQLInfoColumnEntity> metaData)
        {
            Data = data;
            if (metaData != null)
            {
                MetaData = metaData.ToArray();
            }
        }
    }
}
