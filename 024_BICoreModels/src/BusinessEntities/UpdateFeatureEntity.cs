/*
 * Declares an empty entity with only a parameterless constructor.
 */
using System.ComponentModel.DataAnnotations;

namespace BICoreModels.BusinessEntities
{
    public class UpdateFeatureEntity
    {
        public UpdateFeatureEntity()
        {

        }
    }
}
