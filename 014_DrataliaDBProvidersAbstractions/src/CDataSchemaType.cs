/*
 * Whether a schema was uploaded by a user or generated by the system.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataSchemaType
{
    UserUploaded,
    SystemGenerated
}
