using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ParameterProcessEntity
    {
        public ParameterProcessEntity()
        {
            TokenEntityList = new List<TokenEntity>();
        }

        public ParameterProcessEntity(string id)
        {
            Id = id;
            TokenEntityList = new List<TokenEntity>();
        }

        public string Id { get; set; }

        public List<TokenEntity> TokenEntityList { get; set; }
    }
}
