/*
 * Holds a process view as a list of IFieldView entries.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;

    public interface IProcessView
    {
        List<IFieldView> FieldViewList { get; set; }
    }
}
