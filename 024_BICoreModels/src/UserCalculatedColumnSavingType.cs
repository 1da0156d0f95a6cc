/*
 * Save action on a user calculated column: save, update or delete.
 */
namespace BICoreModels
{
    public enum UserCalculatedColumnSavingType
    {
        Save,
        Update,
        Delete
    }
}
