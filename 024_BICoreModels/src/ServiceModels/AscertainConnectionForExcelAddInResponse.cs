/*
 * Response for the Excel add-in connection check; having no explicit constructor, it is filled
 * through setters, leaving unset flags false and references null.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class AscertainConnectionForExcelAddInResponse
    {
        public ICentralPointForExcelAddIn CentralPointForExcelAddIn { get; set; }

        public UserEntity UserEntity { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        public bool IsAdmin { get; set; }

        public string Culture { get; set; }

        public bool Result { get; set; }
    }
}
