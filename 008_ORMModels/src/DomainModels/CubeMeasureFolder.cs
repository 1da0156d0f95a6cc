/*
 * Concrete measure folder that supplies CubeFolder's Children list, starting empty, and passes
 * each constructor's arguments straight to the matching base constructor.
 */
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class CubeMeasureFolder: CubeFolder
    {
        private List<string> _children = new List<string>();

        public CubeMeasureFolder()
        {
         
        }

        public CubeMeasureFolder(string id, string cubeID, string description, System.DateTime modifiedDate, string modifiedBy)
            :base(id,cubeID,description,modifiedDate,modifiedBy)
        { }

        public CubeMeasureFolder(string id, string cubeID, string description, System.DateTime modifiedDate, string modifiedBy, System.DateTime createdDate, string createdBy)
            : base(id, cubeID, description, modifiedDate, modifiedBy, createdDate, createdBy)
        { }
        /// <summary>
        /// The getter returns the stored list itself, so callers edit the folder's children in
        /// place, and the setter keeps whatever reference it gets, null included.
        /// </summary>
        public override List<string> Children {
            get
            {
                return _children;
            }
            set
            {
                _children = value;
            }
        }
    }
}
