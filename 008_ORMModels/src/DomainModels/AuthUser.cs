/*
 * Stores ServiceId, UserId and an Identifier string as an entity keyed by string, and ID reads and
 * writes the inherited Id.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class AuthUser
        : Entity<string>, IAggregateRoot
    {
        public string ID { get { return base.Id; } set { base.Id = value; } }

        public string ServiceId { get; set; } 
        public string UserId { get; set; } 
        public string Identifier { get; set; } 
    }
}
