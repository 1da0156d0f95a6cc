/*
 * Stores one authentication service's Config text, an IsEnabled flag and a ServiceType as an
 * entity keyed by string, with ID reading and writing the inherited Id.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class AuthServiceConfig
        : Entity<string>, IAggregateRoot
    {
        public string ID { get { return base.Id; } set { base.Id = value; } }

        public string Config { get; set; }


        public bool IsEnabled { get; set; }
        public virtual BICoreModels.AuthenticationServiceType ServiceType { get; set; }
 
    }
}
