/*
 * Reply with a success flag, a MultiLangGridDataEntity and a trace event. The property is
 * MultilangGridData, with a lowercase l, unlike the type name MultiLang. The constructor stores
 * the entity by reference.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetTranslationSetResponse
    {
        public GetTranslationSetResponse()
        {
        }

        public GetTranslationSetResponse(bool getTranslationSetResult, MultiLangGridDataEntity multilangGridData, IDrataliaTraceEvent eventEntity)
        {
            GetTranslationSetResult = getTranslationSetResult;
            MultilangGridData = multilangGridData;
            EventEntity = eventEntity;
        }

        public System.Boolean GetTranslationSetResult
        {
            get;
            set;
        }

        public MultiLangGridDataEntity MultilangGridData
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
