/*
 * Tags a stored procedure entity with a process ID. The copying constructor takes DataSourceId,
 * Name and the DeepCopy of each parameter into a new list, so the copy gets its own parameter
 * list.
 */
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class StoredProcedureEntityWithProcessID : ProcessStoredProcedureEntity
    {
        public string ProcessID { get; set; }

        public StoredProcedureEntityWithProcessID()
        {
        }

        public StoredProcedureEntityWithProcessID(string processID, ProcessStoredProcedureEntity entity)
        {
            this.DataSourceId = entity.DataSourceId;
            this.Name = entity.Name;
            // A null entity.Parameters throws ArgumentNullException from Select.
            this.Parameters = entity.Parameters.Select(p => p.DeepCopy()).ToList();
            this.ProcessID = processID;
        }
    }
}
