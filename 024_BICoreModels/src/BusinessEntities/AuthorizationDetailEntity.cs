/*
 * Holds one authorization detail as a key/value entry with an order, a parent ID, a description,
 * and detail type and level enums, exposed through IAuthorizationDetail.
 */
namespace BICoreModels.BusinessEntities
{
    public class AuthorizationDetailEntity : Interfaces.IAuthorizationDetail
    {
        public virtual int Id { get; set; }
        public virtual string Key { get; set; }
        public virtual int Order { get; set; }
        public virtual int ParentID { get; set; }
        public virtual string Value { get; set; }
        public virtual string Description { get; set; }
        public DetailType DetailType { get; set; }
        public DetailLevel DetailLevel { get; set; }
    }
}
