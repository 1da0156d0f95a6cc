/*
 * Serializable response with the workbook metadata used for distribution. It also carries two
 * lists of sheet names, a success flag and a trace event. Every property is a plain pass-through
 * to a private field, so the fields, not the properties, hold the state that runtime serialization
 * copies.
 */
using System;
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// For runtime serialization, the object assigned to _eventEntity must also be serializable at
    /// run time; declaring the field as an interface does not ensure this.
    /// </summary>
    [Serializable]
    public class GetWorkbookMetadataForDistributionResponse
    {
        #region Private Fields

        /// <summary>
        /// The field name is shorter than its property, GetWorkbookMetadataForDistributionResult;
        /// field-based serializers write this shorter name.
        /// </summary>
        private bool _getWorkbookMetadataResult;
        private List<string> _allSheetNames;
        /// <summary>
        /// Kept separate from _allSheetNames, and nothing in this type builds one list from the
        /// other, so whoever fills the response has to set both.
        /// </summary>
        private List<string> _allSheetNamesWithoutDuplicator;
        private IDrataliaTraceEvent _eventEntity;
        private WorkbookMetaData _workbookMetaData;
        #endregion

        #region Public Properties
        public bool GetWorkbookMetadataForDistributionResult
        {
            get
            {
                return _getWorkbookMetadataResult;
            }
            set
            {
                _getWorkbookMetadataResult = value;
            }
        }

        public List<string> AllSheetNames
        {
            get
            {
                return _allSheetNames;
            }
            set
            {
                _allSheetNames = value;
            }
        }

        public List<string> AllSheetNamesWithoutDuplicator
        {
            get
            {
                return _allSheetNamesWithoutDuplicator;
            }
            set
            {
                _allSheetNamesWithoutDuplicator = value;
            }
        }

        public IDrataliaTraceEvent EventEntity
        {
            get
            {
                return _eventEntity;
            }
            set
            {
                _eventEntity = value;
            }
        }

        public WorkbookMetaData WorkbookMetaData
        {
            get
            {
                return _workbookMetaData;
            }
            set
            {
                _workbookMetaData = value;
            }
        }
        #endregion
    }
}
