/*
 * Row limit setting. RowQuantity stays null until a count is set, and ShowOthers starts off.
 */
namespace BICoreModels.BusinessEntities
{
    public class ShowFirstEntity
    {
        public int? RowQuantity { get; set; } = null;
        public bool ShowOthers { get; set; } = false;
    }
}
