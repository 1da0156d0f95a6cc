/*
 * Carries one record as an untyped object array, Columns, which the constructor leaves null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class Entity
    {
        public object[] Columns { get; set; }
        public Entity()
        {
        }
    }
}
