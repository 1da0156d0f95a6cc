/*
 * Stores a location entry: an Id, its LocationType and a Config string that starts empty rather
 * than null.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
  public  class ExternalLocation : Entity<string>, IAggregateRoot  
  {
      

      public new string ID
      {
          get { return Id; }
          set { Id = value; }
      }

      public LocationType LocationType { get; set; }
      public string Config { get; set; } = string.Empty;
  }
}
