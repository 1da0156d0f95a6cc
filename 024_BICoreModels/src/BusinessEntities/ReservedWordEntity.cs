/*
 * Holds one reserved word as strings: key, server type, category, argument type key, description
 * and expression form. Every field starts null.
 */
using static System.Net.Mime.MediaTypeNames;

namespace BICoreModels.BusinessEntities
{
    public class ReservedWordEntity
    {
        public string Key { get; set; }
        public string ServerType { get; set; }

        public string Category { get; set; }

        public string ArgumentTypeKey { get; set; }

        public string Description { get; set; }

        public string ExpressionForm { get; set; }



    }




}
