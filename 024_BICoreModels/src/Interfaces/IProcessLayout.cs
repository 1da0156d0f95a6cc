/*
 * Groups the field-area and table-area layout settings of a process.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessLayout
    {
        IProcessFieldArea FieldArea { get; set; }

        IProcessTableArea TableArea { get; set; }
    }
}
