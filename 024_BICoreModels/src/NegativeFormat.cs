/*
 * Shows negative numbers with a minus sign or in parentheses.
 */
namespace BICoreModels
{
    public enum NegativeFormat
    {
        NegativeSymbol,
        Parenthesis
    }
}
