/*
 * Choices for how an alias is introduced: whitespace or the AS keyword.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum AliasPrefix
{
    WhiteSpace,
    As
}
