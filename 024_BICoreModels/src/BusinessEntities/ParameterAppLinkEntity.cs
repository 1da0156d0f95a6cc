/*
 * Links a parameter to one app link by Id together with the tokens it uses; both constructors
 * start TokenEntityList as an empty list.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ParameterAppLinkEntity
    {
        public ParameterAppLinkEntity()
        {
            TokenEntityList = new List<TokenEntity>();
        }

        public ParameterAppLinkEntity(string id)
        {
            Id = id;
            TokenEntityList = new List<TokenEntity>();
        }

        public string Id { get; set; }

        public List<TokenEntity> TokenEntityList { get; set; }
    }
}
