/*
 * Holds a path name. Clone returns a new LocationEntity with the same PathName, so changing the
 * clone's path leaves the source untouched.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class LocationEntity : EntityBase, ILocation
    {
        #region Base

        public override object Clone()
        {
            LocationEntity o = new LocationEntity();
            o.PathName = PathName;
            return o;
        }

        #endregion
        public string PathName { get; set; }
    }
}
