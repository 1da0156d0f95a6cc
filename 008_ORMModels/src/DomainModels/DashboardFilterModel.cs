/*
 * Holds a dashboard's filters, built either empty or from a list of JSON strings, one FilterEntity
 * per string.
 */
using BICoreModels.BusinessEntities;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using System.Collections.Generic;
using System.Linq;

namespace ORMModels.DomainModels
{
    public class DashboardFilterModel
    {
        private List<FilterEntity> filters = new List<FilterEntity>();
        public List<FilterEntity> Filters
        {
            get { return filters; }
            set { filters = value; }
        }

        public DashboardFilterModel()
        {
        }

        /// <summary>
        /// A null list leaves Filters empty. Each string is deserialized with StringEnumConverter,
        /// so enum fields may be written as names, and invalid JSON makes Json.NET throw.
        /// </summary>
        public DashboardFilterModel(IList<string> jsonList)
        {
            if (jsonList != null)
            {
                // The serializer only holds the converter list, which is copied into the settings
                // for each call.
                var x = new JsonSerializer();
                x.Converters.Add(new StringEnumConverter());
                foreach (var item in jsonList)
                {
                    Filters.Add(
                        JsonConvert.DeserializeObject<FilterEntity>(
                            item,
                            new JsonSerializerSettings { Converters = x.Converters.ToArray() }
                            )
                        );
                }
            }
        }
    }
}
