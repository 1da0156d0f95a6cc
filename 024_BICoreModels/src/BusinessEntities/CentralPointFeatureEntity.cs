/*
 * Carries a single feature name and has no other behaviour.
 */
namespace BICoreModels.BusinessEntities
{
    public class CentralPointFeatureEntity
    {
        public string FeatureName { get; set; }

        public CentralPointFeatureEntity() { }
    }
}
