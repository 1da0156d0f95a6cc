/*
 * Pairs the answer of the product-usage check with its trace event. Both keep their defaults,
 * false and null, when the empty constructor is used.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CanIUseTheProductResponse
    {
        public CanIUseTheProductResponse()
        {

        }

        public CanIUseTheProductResponse(bool canIUseTheProductResult, IDrataliaTraceEvent eventEntity)
        {
            CanIUseTheProductResult = canIUseTheProductResult;
            EventEntity = eventEntity;
        }

        public bool CanIUseTheProductResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
