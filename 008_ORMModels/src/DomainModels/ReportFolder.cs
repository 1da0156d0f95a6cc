/*
 * Represents a folder in the report tree, with a description, a sort sequence, an owner and a
 * parent folder id.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels;

public class ReportFolder : Entity<string>, IAggregateRoot
{
     private int sequence;

     private string description = string.Empty;

     private string parentId = "-1";

     private string owner = string.Empty;

     /// <summary>
     /// The setter runs Asserter.AssertArgumentNotNull before storing the id in the Entity base.
     /// </summary>
     [RecordId]
     public string ID
     {
          get
          {
               return base.Id;
          }
          set
          {
               Asserter.AssertArgumentNotNull(value, "ID can not be null.");
               base.Id = value;
          }
     }

     public string? Description
     {
          get
          {
               return description;
          }
          set
          {
               description = value;
          }
     }

     /// <summary>
     /// Marked as the parent link for Insight.Database mapping; for a folder built without setting
     /// it, this property returns "-1" rather than an empty string.
     /// </summary>
     [ParentRecordId]
     public string? ParentId
     {
          get
          {
               return parentId;
          }
          set
          {
               parentId = value;
          }
     }

     public int Sequence
     {
          get
          {
               return sequence;
          }
          set
          {
               sequence = value;
          }
     }

     public string? Owner
     {
          get
          {
               return owner;
          }
          set
          {
               owner = value;
          }
     }
}
