using System.Text.Json.Serialization;

namespace BICoreModels.Views;

/// <summary>
/// Base class for action execution models that define the core properties required to execute an action.
/// </summary>
[JsonPolymorphic(TypeDiscriminatorPropertyName = "$type")]
[JsonDerivedType(typeof(AcumaticaActionExecutionModel), "Acumatica")]
public class BaseActionExecutionModel
{
    /// <summary>
    /// Both identifiers are required on every derived model, so no execution model can be built
    /// without them.
    /// </summary>
    public required string EnvId { get; set; }

    public required string DataSourceId { get; set; }
}
