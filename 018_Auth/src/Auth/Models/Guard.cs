/*
 * Argument checks that throw on invalid input. They use the named-parameter exception constructor
 * only when nameOfValue is not blank.
 */
namespace Auth.Models;

public static class Guard
{
    /// <summary>
    /// Rejects null, empty and whitespace-only strings with ArgumentException.
    /// </summary>
    public static void GuardNotEmpty(string value, string message, string nameOfValue = "")
    {
        if (string.IsNullOrWhiteSpace(value))
        {
            if (string.IsNullOrWhiteSpace(nameOfValue))
            {
                throw new ArgumentException(message);
            }
            throw new ArgumentException(message, nameOfValue);
        }
    }

    /// <summary>
    /// ValidatedNotNull tells analyzers that value is non-null once this returns.
    /// </summary>
    public static void GuardNotNull([ValidatedNotNull] object? value, string message, string nameOfValue = "")
    {
        if (value == null)
        {
            if (string.IsNullOrWhiteSpace(nameOfValue))
            {
                // Without a name, message is passed to the single-argument constructor.
                throw new ArgumentNullException(message);
            }
            throw new ArgumentNullException(nameOfValue, message);
        }
    }

    /// <summary>
    /// Null lists and zero-count lists both throw ArgumentNullException.
    /// </summary>
    public static void GuardListNotEmpty<T>(IList<T> value, string message, string nameOfValue = "")
    {
        if (value == null || value.Count == 0)
        {
            if (string.IsNullOrWhiteSpace(nameOfValue))
            {
                throw new ArgumentNullException(message);
            }
            throw new ArgumentNullException(nameOfValue, message);
        }
    }
}
