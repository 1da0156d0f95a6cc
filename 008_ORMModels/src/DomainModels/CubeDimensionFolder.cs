/*
 * Defines a folder type for cube dimensions. It keeps its own list of child identifier strings and
 * passes its constructor arguments straight to the CubeFolder base, which holds identity, cube
 * link and audit values.
 */
using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class CubeDimensionFolder : CubeFolder
    {
        /// <summary>
        /// Starts as an empty list, so Children is never null on a new instance until a caller
        /// assigns null to it.
        /// </summary>
        private List<string> _children = new List<string>();

        public CubeDimensionFolder()
        {
        }

        public CubeDimensionFolder(string id, string cubeID, string description,
            DateTime modifiedDate, string modifiedBy)
            : base(id, cubeID, description, modifiedDate, modifiedBy)
        {
        }

        public CubeDimensionFolder(string id, string cubeID, string description,
            DateTime modifiedDate, string modifiedBy, DateTime createdDate, string createdBy)
            : base(id, cubeID, description, modifiedDate, modifiedBy,
            createdDate, createdBy)
        {
        }

        #region Properties

        public override List<string> Children
        {
            get { return _children; }
            set { _children = value; }
        }

        #endregion
    }
}
