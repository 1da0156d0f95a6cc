/*
 * Aggregate root model that carries one string setting, DatasyncURL.
 */
using BICoreModels.DomainModel;

namespace BICoreModels.Models
{
    public class CentralPointConfigurationModel: IAggregateRoot
    {
        public string DatasyncURL { get; set; }
    }
}
