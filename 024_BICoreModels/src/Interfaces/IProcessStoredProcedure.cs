/*
 * A stored procedure for a process: its name, the data source ID and its parameter entities.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;
    using BICoreModels.BusinessEntities;

    public interface IProcessStoredProcedure
    {
        string Name { get; set; }

        string DataSourceId { get; set; }

        List<ProcessStoredProcedureParameterEntity> Parameters { get; set; }
    }
}
