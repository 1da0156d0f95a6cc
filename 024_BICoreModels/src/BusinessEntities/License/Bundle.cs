namespace BICoreModels.BusinessEntities.License
{
    /// <summary>
    /// A bundle of products that a licence grants.
    /// </summary>
    public class Bundle
    {
    }
}
