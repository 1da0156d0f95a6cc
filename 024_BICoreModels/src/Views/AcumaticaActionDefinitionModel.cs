using System.Collections.Generic;

namespace BICoreModels.Views;

/// <summary>
/// Represents the definition model for an Acumatica action, inheriting from <see cref="BaseActionDefinitionModel"/>.
/// It contains the entity table name, action name, and a list of parameter definitions for the action.
/// </summary>
/// <remarks>
/// This model is used to define the structure and parameters of an action to be executed on an Acumatica entity,
/// allowing for dynamic execution and customization of actions based on the provided definitions.
/// </remarks>
public sealed class AcumaticaActionDefinitionModel : BaseActionDefinitionModel
{
    /// <summary>
    /// Serialised with the Acumatica discriminator declared on the base class.
    /// </summary>
    public required string EntityTableName { get; set; }

    public required string ActionName { get; set; }

    /// <summary>
    /// Required, though an empty list still satisfies the required rule.
    /// </summary>
    public required List<AcumaticaActionParameterDefinitionModel> Parameters { get; set; }
}

/// <summary>
/// Name and type of one parameter the action accepts; Type is free text.
/// </summary>
public sealed class AcumaticaActionParameterDefinitionModel
{
    public required string Name { get; set; }
    public required string Type { get; set; }
}
