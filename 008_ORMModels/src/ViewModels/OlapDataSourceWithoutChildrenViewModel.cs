/*
 * A flat view model of an OLAP data source, without its tables, joins or fields. It can be filled
 * from the OlapDataSource domain entity or from RawOlapDataSourceView, which also supplies the
 * counts of measure and dimension mappings. Both constructors mark the model as not new. ToEntity
 * goes the other way, turning the view model into a new OlapDataSource with empty child
 * collections, version zero and a fresh audit stamp for the given user.
 */
using System;
using System.Collections.Generic;
using ORMModels.DomainModels;
using BICoreModels.Views;

namespace ORMModels.ViewModels
{
    public class OlapDataSourceWithoutChildrenViewModel
    {
        private string iD;
        private string? dataSourceID;
        private string? cubeID;        
        private string? description;
        private string? dataSourceName;
        /// <summary>
        /// Each entity constructor overwrites this, and ToEntity ignores it.
        /// </summary>
        private int version = 0;
        /// <summary>
        /// Both mapping counts stay zero when the model is built from OlapDataSource. Only the raw
        /// view constructor sets them.
        /// </summary>
        private int numberOfMeasureMappings;
        private int numberOfDimensionMappings;
        private bool isNew = false;
        private bool isActive;
        private bool isDynamicData = false;
        private bool isGroupBy;
        private string? storeProcedure;

        public string ID
        {
            get { return iD; }
            set { iD = value; }
        }

        public string? DataSourceID
        {
            get { return dataSourceID; }
            set { dataSourceID = value; }
        }

        public string? CubeID
        {
            get { return cubeID; }
            set { cubeID = value; }
        }

        public string? Description
        {
            get { return description; }
            set { description = value; }
        }

        public string? DataSourceName
        {
            get { return dataSourceName; }
            set { dataSourceName = value; }
        }

        public int Version
        {
            get { return version; }
            set { version = value; }
        }

        public int NumberOfMeasureMappings
        {
            get { return numberOfMeasureMappings; }
            set { numberOfMeasureMappings = value; }
        }

        public int NumberOfDimensionMappings
        {
            get { return numberOfDimensionMappings; }
            set { numberOfDimensionMappings = value; }
        }
        
        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }
        }

        public bool IsActive
        {
            get { return isActive; }
            set { isActive = value; }
        }

        public bool IsDynamicData
        {
            get { return isDynamicData; }
            set { isDynamicData = value; }
        }
        public bool IsGroupBy
        {
            get { return isGroupBy; }
            set { isGroupBy = value; }
        }
        public string? StoreProcedure
        {
            get { return storeProcedure; }
            set { storeProcedure = value; }
        }

        public OlapDataSourceWithoutChildrenViewModel() { }
        /// <summary>
        /// Neither constructor sets DataSourceName, and this one also leaves both mapping counts at
        /// zero.
        /// </summary>
        public OlapDataSourceWithoutChildrenViewModel(OlapDataSource entity)
        {
            CubeID = entity.CubeID;
            ID = entity.ID;
            DataSourceID = entity.DataSourceID;
            Description = entity.Description;
            // Loaded data sources are marked as not new. Only callers set IsNew to true.
            IsNew = false;
            Version = entity.Version;
            IsActive = entity.IsActive;
            IsDynamicData = entity.IsDynamicData;
            IsGroupBy = entity.IsGroupBy;
            StoreProcedure = entity.StoreProcedure;
        }  

        /// <summary>
        /// Matches the domain overload field for field, then adds the two mapping counts that only
        /// the raw view provides.
        /// </summary>
        public OlapDataSourceWithoutChildrenViewModel(RawOlapDataSourceView entity)
        {
            CubeID = entity.CubeID;
            ID = entity.ID;
            DataSourceID = entity.DataSourceID;
            Description = entity.Description;
            IsNew = false;
            Version = entity.Version;
            IsActive = entity.IsActive;
            IsDynamicData = entity.IsDynamicData;
            IsGroupBy = entity.IsGroupBy;
            StoreProcedure = entity.StoreProcedure;
            NumberOfDimensionMappings = entity.NumberOfDimensionMappings;
            NumberOfMeasureMappings = entity.NumberOfMeasureMappings;
        }

        /// <summary>
        /// Always sets Version to 0 and WhereClause to an empty string, and starts Tables, Joins
        /// and Fields empty, whatever this model holds. The created and modified fields both get
        /// userName and local time, but DateTime.Now is read twice, so the two times can differ
        /// slightly. DataSourceName and the mapping counts are not carried over.
        /// </summary>
        public OlapDataSource ToEntity(string userName)
        {
            OlapDataSource entity = new OlapDataSource() {
                ID = this.ID, //created temp id placeholder
                CubeID = this.CubeID,
                Description = this.Description,
                ModifiedBy = userName,
                ModifiedDate = DateTime.Now,
                CreatedBy = userName,
                CreatedDate = DateTime.Now,
                DataSourceID = this.DataSourceID,
                Version = 0,
                WhereClause = "",
                Tables = new Dictionary<string, OlapDataSourceTable>(),
                Joins = new List<OlapDataSourceJoin>(),
                Fields = new List<OlapDataSourceField>(),
                IsActive = this.IsActive,
                IsDynamicData = this.IsDynamicData,
                IsGroupBy = this.IsGroupBy,
                StoreProcedure = this.StoreProcedure
            };
            // Returns a new object and leaves this view model unchanged.
            return entity;
        }

    }
}
