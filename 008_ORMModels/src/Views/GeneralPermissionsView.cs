/*
 * Holds a set of GeneralPermissions that starts empty. The HashSet drops duplicates as judged by
 * the element type's equality.
 */
using ORMModels.DomainModels;
using System.Collections.Generic;

namespace ORMModels.Views
{
    public class GeneralPermissionsView
    {
        private HashSet<GeneralPermissions> _generalPermissions = new();

        public HashSet<GeneralPermissions> GeneralPermissions
        {
            get { return _generalPermissions; }
            set { _generalPermissions = value; }
        }

        public GeneralPermissionsView()
        {

        }
    }
}
