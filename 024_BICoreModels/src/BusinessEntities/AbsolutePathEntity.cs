/*
 * Holds a path as a bare Name; Init does nothing here and Clone copies only Name into a new
 * AbsolutePathEntity.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class AbsolutePathEntity : EntityBase, IBasicPath
    {

        public virtual string Name { get; set; }

        public virtual void Init(string baseDirectory)
        {

        }

        public override object Clone()
        {
            return new AbsolutePathEntity
            {
                Name = this.Name
            };
        }
    }
}
