/*
 * Adds lookup by key to a list of navigation entities.
 */
namespace BICoreModels.BusinessEntities
{
    public class NavigationList : DrataliaList<NavigationEntity>
    {
        public BICoreModels.Interfaces.INavigationEntity this[string key]
        {
            get
            {
                BICoreModels.Interfaces.INavigationEntity res = null;
                // Scans in order and returns the first entity whose Key matches exactly
                // (case-sensitive); returns null when nothing matches or the list is empty.
                foreach (BICoreModels.Interfaces.INavigationEntity navEntity in this)
                {
                    if (navEntity.Key == key)
                    {
                        res = navEntity;
                        break;
                    }
                }
                return res;
            }
        }
    }
}
