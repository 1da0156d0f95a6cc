/*
 * How a marker icon is chosen: fixed, by a color field, or by a field value.
 */
namespace BICoreModels
{
    public enum MarkerIconType
    {
        Simple,
        ColorFieldBased,
        FieldValueBased
    }
}
