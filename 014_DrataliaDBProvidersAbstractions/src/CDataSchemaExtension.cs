/*
 * Schema file extensions: Rsd and Rsb.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataSchemaExtension
{
    Rsd,
    Rsb
}
