/*
 * Tells whether a data change inserts a new record or updates an existing one.
 */
namespace BICoreModels.BusinessEntities
{
    public enum DataMutationType
    {
        Insert,
        Update
    }
}
