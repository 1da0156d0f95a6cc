/*
 * Attribute that tags a member with a field name, fixed at construction and exposed read-only
 * through FieldName.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class MappingFieldAttribute: Attribute
    {
        public MappingFieldAttribute(string fieldName)
        {
            _fieldName = fieldName;
        }
        public string FieldName
        {
            get
            {
                return _fieldName;
            }
        }

        string _fieldName;
    }
}
