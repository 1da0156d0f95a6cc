/*
 * Pairs a ParentField name with a CurrentField name, both plain strings.
 */
namespace BICoreModels.Views
{
    public class WritebackHintFieldMapping
    {
        public string ParentField { get; set; }

        public string CurrentField { get; set; }
    }
}
