/*
 * Publication scope: public, specific recipients, or none.
 */
namespace BICoreModels
{
    public enum PublishType
    {
        Public,
        Specific,
        None
    }
}
