using System.Collections.Generic;

namespace BICoreModels.Views;

/// <summary>
/// Represents the execution model for an Acumatica action, containing information about the data source, entity, action, and identifiers related to the execution.
/// Inherits from <see cref="BaseActionExecutionModel"/> and includes Acumatica-specific properties such as EntityTableName, ActionName, and Ids.
/// </summary>
/// <remarks>
/// This model is used to define and execute actions on Acumatica entities, encapsulating the necessary parameters for the action execution.
/// </remarks>
public class AcumaticaActionExecutionModel : BaseActionExecutionModel
{
    /// <summary>
    /// Required members must be set at construction, so deserialising without them fails.
    /// </summary>
    public required string EntityTableName { get; set; }

    public required string ActionName { get; set; }

    /// <summary>
    /// Each dictionary holds the key field values identifying one record to act on.
    /// </summary>
    public required List<Dictionary<string, string>> Ids { get; set; }

    /// <summary>
    /// Optional and not required, so it may be null when nothing is supplied.
    /// </summary>
    public List<Dictionary<string, string>> Parameters { get; set; }
}
