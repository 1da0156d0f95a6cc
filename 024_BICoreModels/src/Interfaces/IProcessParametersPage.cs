/*
 * A parameters page for one process, with its ID, description and a list of ProcessParameterEntity
 * parameters.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;
    using BICoreModels.BusinessEntities;

    public interface IProcessParametersPage
    {
        string ProcessID { get; set; }

        string ProcessDescription { get; set; }

        List<ProcessParameterEntity> Parameters { get; set; }
    }
}
