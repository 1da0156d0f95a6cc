/*
 * Describes a language code with the language it is based on, plain and native descriptions, and
 * an external code.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class LanguageCodeEntity : ILanguageCode
    {
        public string ID { get; set; }
        public string BaseOn { get; set; }
        public string Description { get; set; }
        public string DescriptionNative { get; set; }
        public string ExternalCode { get; set; }

        /// <summary>
        /// Copies all five properties into a new instance; because they are all strings, this
        /// shallow copy fully separates the two objects.
        /// </summary>
        public object Clone()
        {
            var language = new LanguageCodeEntity()
            {
                ID = ID,
                BaseOn = BaseOn,
                Description = Description,
                DescriptionNative = DescriptionNative,
                ExternalCode = ExternalCode
            };

            return language;
        }

    }
}
