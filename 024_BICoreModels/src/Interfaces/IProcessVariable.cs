/*
 * A process variable: type, subtype and data type enums, a key and description, syntax and script
 * text, and a data source ID.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessVariable
    {
        VariableType VariableType { get; set; }

        VariableSubType VariableSubType { get; set; }

        GlobalVariableDataType DataType { get; set; }

        string Key { get; set; }

        string Description { get; set; }

        string Syntax { get; set; }

        string VariableScript { get; set; }

        string DatasourceID { get; set; }
    }
}
