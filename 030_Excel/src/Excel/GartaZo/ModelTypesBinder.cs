using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace Excel.GartaZo
{
    /// <summary>
    /// Type names from the wire bind only to the model assemblies and to generic collections
    /// of them, so a response can create nothing else.
    /// </summary>
    internal sealed class ModelTypesBinder : DefaultSerializationBinder
    {
        private static readonly HashSet<string> Assemblies = new HashSet<string> { "BICoreModels", "ORMModels", "Shared.Objects", "Dratalia.DBProviders.Abstractions", "Dratalia.Globals" };

        public override Type BindToType(string assemblyName, string typeName)
        {
            var type = base.BindToType(assemblyName, typeName);
            if (!Allowed(type))
                throw new JsonSerializationException("Type '" + typeName + "' is not a model type.");
            return type;
        }

        private static bool Allowed(Type type) => type.IsArray ? Allowed(type.GetElementType())
            : type.IsGenericType && !Assemblies.Contains(type.Assembly.GetName().Name) ? type.Namespace == "System.Collections.Generic" && type.GetGenericArguments().All(Allowed)
            : Assemblies.Contains(type.Assembly.GetName().Name) || type.IsPrimitive || type == typeof(string) || type == typeof(object);
    }
}
