/*
 * Names a stored procedure and its data source id, and holds its parameter list, which the
 * constructor starts empty.
 */
#region

using System.Collections.Generic;
using System.Linq;
using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessStoredProcedureEntity : IProcessStoredProcedure
    {
        public ProcessStoredProcedureEntity()
        {
            Parameters = new List<ProcessStoredProcedureParameterEntity>();
        }

        public string Name { get; set; } = string.Empty;

        public List<ProcessStoredProcedureParameterEntity> Parameters { get; set; }

        public string DataSourceId { get; set; }

        /// <summary>
        /// Copies each parameter through its own DeepCopy. Parameters must not be null here,
        /// because Select throws ArgumentNullException on a null source.
        /// </summary>
        public ProcessStoredProcedureEntity DeepCopy()
        {
            return new ProcessStoredProcedureEntity
            {
                Name = Name,
                Parameters = Parameters.Select(p => p.DeepCopy()).ToList(),
                DataSourceId = DataSourceId
            };
        }
    }
}
