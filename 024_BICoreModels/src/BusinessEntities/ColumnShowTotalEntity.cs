using System.ComponentModel.DataAnnotations;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents a Column with Values:
    /// - Field Key
    ///     Id.FirstName_FirstName_L1_FirstName
    ///          - Table: Id
    ///          - Column Key: FirstName_FirstName_L1_FirstName
    /// </summary>
    public class ColumnShowTotalEntity
    {
        public string FieldKey { get; set; }
    }
}
