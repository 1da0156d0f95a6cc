/*
 * Holds a set of ProcessPermissions that starts empty. The HashSet drops duplicates as judged by
 * the element type's equality.
 */
using ORMModels.DomainModels;
using System.Collections.Generic;

namespace ORMModels.Views
{
    public class ProcessPermissionsView
    {
        private HashSet<ProcessPermissions> _processPermissions = new();

        public HashSet<ProcessPermissions> ProcessPermissions
        {
            get { return _processPermissions; }
            set { _processPermissions = value; }
        }

        public ProcessPermissionsView()
        {

        }
    }
}
