/*
 * Returns a central point description and a Result flag. Both are set after creation, because the
 * class has only an empty constructor.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class CentralPointDescriptionResponse
    {
        public ICentralPointDescription CentralPointDescription { get; set; }

        public bool Result { get; set; }

        public CentralPointDescriptionResponse()
        {
        
        }        
    }
}
