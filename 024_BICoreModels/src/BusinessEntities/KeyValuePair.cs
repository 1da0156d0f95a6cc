/*
 * Pairs an object key with a string description and shows the description as its text.
 */
namespace BICoreModels.BusinessEntities
{
    public class KeyValuePair
    {
        #region Public fields
        public object Key;
        public string Value;
        #endregion

        /// <summary>
        /// Note that newValue is stored in Key and newDescription in Value.
        /// </summary>
        public KeyValuePair(object newValue, string newDescription)
        {
            Key = newValue;
            Value = newDescription;
        }

        public override string ToString()
        {
            return Value;
        }
    }
}
