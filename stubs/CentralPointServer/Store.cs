// Part of the central point server stand-in (see Program.cs): the data it serves, read from
// centralpoint.json, and the JSON settings of the wire and of that file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using BICoreModels.BusinessEntities;
using BICoreModels.ServiceModels;
using BICoreModels.ViewModels;
using Excel.GartaZo;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;

namespace CentralPointServer
{
    internal sealed class Store
    {
        /// <summary>Values declared as interfaces or object travel with their type name, as the clients expect.</summary>
        internal static readonly JsonSerializerSettings WireSettings = new JsonSerializerSettings
        {
            TypeNameHandling = TypeNameHandling.Auto,
            SerializationBinder = new ModelTypesBinder(),
        };

        /// <summary>The data file leaves the type names out: an interface IX of BICoreModels reads as its XEntity class.</summary>
        private static readonly JsonSerializerSettings DataSettings = new JsonSerializerSettings
        {
            TypeNameHandling = TypeNameHandling.Auto,
            SerializationBinder = new ModelTypesBinder(),
            ContractResolver = new EntityContractResolver(),
        };

        public CentralPointEntityForExcelAddIn CentralPoint { get; set; }
        public DrataliaVersionInfoResponse Version { get; set; }
        public bool BasicLoginEnabled { get; set; }
        public List<UserData> Users { get; set; } = new List<UserData>();
        public List<EnvironmentEntity> Environments { get; set; } = new List<EnvironmentEntity>();
        /// <summary>Global variable values by environment id, then by name ("@@YEAR").</summary>
        public Dictionary<string, Dictionary<string, string>> Variables { get; set; } = new Dictionary<string, Dictionary<string, string>>();
        public List<ProcessEntity> Processes { get; set; } = new List<ProcessEntity>();
        /// <summary>The rows of each process by process id, each row keyed by field key ("S.Amount").</summary>
        public Dictionary<string, List<Dictionary<string, string>>> Rows { get; set; } = new Dictionary<string, List<Dictionary<string, string>>>();
        /// <summary>The Cube, Dimension, Slice and GlobalDimension tables, in the column order the add-in reads.</summary>
        public Dictionary<string, Table> Tables { get; set; } = new Dictionary<string, Table>();
        public List<ReportingTreeViewModel> ReportingTrees { get; set; } = new List<ReportingTreeViewModel>();
        public List<ReportingTreeNodeViewModel> ReportingTreeNodes { get; set; } = new List<ReportingTreeNodeViewModel>();
        public List<ViewEntity> Views { get; set; } = new List<ViewEntity>();
        public List<AppLinkEntity> AppLinks { get; set; } = new List<AppLinkEntity>();
        public List<BaseAuthServiceViewModel> AuthServices { get; set; } = new List<BaseAuthServiceViewModel>();

        public static Store Load(string path) => JsonConvert.DeserializeObject<Store>(File.ReadAllText(path), DataSettings);

        private sealed class EntityContractResolver : DefaultContractResolver
        {
            public override JsonContract ResolveContract(Type type)
            {
                var entity = type.IsInterface && type.Namespace == "BICoreModels.Interfaces"
                    ? type.Assembly.GetType("BICoreModels.BusinessEntities." + type.Name.Substring(1) + "Entity") : null;
                return base.ResolveContract(entity ?? type);
            }
        }
    }

    internal sealed class UserData
    {
        public UserEntity User { get; set; }
        public string Password { get; set; }
        public bool IsSecurityOfficer { get; set; }
        public int EditLevel { get; set; }
        public int DisplayLevel { get; set; }
        public List<string> Permissions { get; set; } = new List<string>();
        public List<string> Processes { get; set; } = new List<string>();
        public List<string> Environments { get; set; } = new List<string>();
        public List<string> ReportingTrees { get; set; } = new List<string>();
        /// <summary>SQL restriction by process id.</summary>
        public Dictionary<string, string> Restrictions { get; set; } = new Dictionary<string, string>();
        /// <summary>The user's identifier at each single sign-on service, by service id.</summary>
        public Dictionary<string, string> ExternalIds { get; set; } = new Dictionary<string, string>();
    }

    internal sealed class Table
    {
        public List<string> Columns { get; set; }
        public List<List<string>> Rows { get; set; }

        /// <summary>The rows whose columns equal the given values, ignoring case; a null value matches any row.</summary>
        public List<List<string>> Where(params (string Column, string Value)[] conditions) =>
            Rows.Where(row => conditions.All(c => c.Value == null || string.Equals(Get(row, c.Column), c.Value, StringComparison.OrdinalIgnoreCase))).ToList();

        public string Get(List<string> row, string column) => row[Columns.IndexOf(column)];
    }
}
