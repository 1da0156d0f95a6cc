/*
 * Pairs an integer key with a string value.
 */
namespace BICoreModels.BusinessEntities
{
    public class KeyValue
    {
        public int Key { get; set; }
        public string Value { get; set; }
    }
}
