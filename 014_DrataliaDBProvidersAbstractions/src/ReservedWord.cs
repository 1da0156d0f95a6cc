/*
 * Wraps one reserved word string.
 */
namespace Dratalia.DBProviders.Abstractions;
public class ReservedWord
{
    public string Word { get; set; }
}
