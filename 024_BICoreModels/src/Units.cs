/*
 * Measurement unit for sizes: inches or centimeters.
 */
namespace BICoreModels
{
    public enum Units
    {
        Inches,
        Cm
    }
}
