/*
 * Lists print paper sizes, with Custom for any size outside the named ones.
 */
namespace BICoreModels
{
    public enum PaperType
    {
        Letter,
        Tabloid,
        Legal,
        Executive,
        A3,
        A4,
        B4,
        B5,
        Envelope10,
        EnvelopeMonarch,
        Custom
    }
}
