/*
 * Form of a result: a file or an external link.
 */
namespace BICoreModels
{
    public enum ResultType
    {
        File,
        ExternalLink
    }
}
