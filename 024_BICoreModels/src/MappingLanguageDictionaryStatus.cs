/*
 * Run state of a language dictionary mapping job, including never ran.
 */
namespace BICoreModels
{
    public enum MappingLanguageDictionaryStatus
    {
        Running,
        DoneSuccessfully,
        DoneWithErrors,
        Aborted,
        NeverRan
    }
}
