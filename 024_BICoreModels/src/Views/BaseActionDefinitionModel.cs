/*
 * Serialized as polymorphic JSON, where a "$type" value of "Acumatica" selects the Acumatica
 * definition subtype.
 */
using System.Text.Json.Serialization;

namespace BICoreModels.Views;

[JsonPolymorphic(TypeDiscriminatorPropertyName = "$type")]
[JsonDerivedType(typeof(AcumaticaActionDefinitionModel), "Acumatica")]
public class BaseActionDefinitionModel;
