/*
 * Variable subtypes: a VBScript kind, a constant, and JavaScript kinds split into operators,
 * statements, functions, constants, objects, properties and special entries.
 */
namespace BICoreModels
{
    public enum VariableSubType
    {
        VBSCRIPT,
        CONSTANT,
        JAVASCRIPT,
        JAVASCRIPT_OPERATOR,
        JAVASCRIPT_STATEMENT,
        JAVASCRIPT_FUNCTION,
        JAVASCRIPT_CONSTANT,
        JAVASCRIPT_OBJECT,
        JAVASCRIPT_PROPERTY,
        JAVASCRIPT_SPECIALFUNCTION,
        JAVASCRIPT_SPECIALVARIABLE
    }
}
