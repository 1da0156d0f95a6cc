/*
 * Two view models for dimension mappings. The first holds a data source ID and converts each
 * OlapDimensionMapping of an OlapDimensionMappings into a per-mapping view model, keeping the
 * source order. The second is the per-mapping model. Built from a domain OlapDimensionMapping, it
 * fills only the identifiers. Built from an OlapDimensionMappingView, it also fills the field name
 * and the field and dimension descriptions.
 */
using System.Collections.Generic;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class DimensionMappingsViewModel
    {
        private string? dataSourceID;
        /// <summary>
        /// This stays null after the parameterless constructor, and only the entity constructor
        /// creates the list, so such callers must assign DimensionMapping before adding to it.
        /// </summary>
        private List<DimensionMappingViewModel> dimensionMapping;

        public DimensionMappingsViewModel() { }
        public DimensionMappingsViewModel(OlapDimensionMappings entity)
        {
            this.DataSourceID = entity.DataSourceID;
            // A fresh list is created before the loop, so an entity with no mappings yields an
            // empty list rather than null.
            this.DimensionMapping = new List<DimensionMappingViewModel>();
            foreach (var item in entity.OlapDimensionMapping)
            {
                DimensionMapping.Add(new DimensionMappingViewModel(item));
            }
        }


        public string? DataSourceID
        {
            get { return dataSourceID; }
            set { dataSourceID = value; }
        }

        public List<DimensionMappingViewModel> DimensionMapping
        {
            get { return dimensionMapping; }
            set { dimensionMapping = value; }
        }
    }
    public class DimensionMappingViewModel
    {
        private string? fieldName;
        private string? fieldDescription;
        private string? dimensionDescription;

        private string? fieldID;
        /// <summary>
        /// This holds the source's DimensionID even though the property name differs.
        /// </summary>
        private string? dimensionsID;
        private string? dataSourceID;
        private string? cubeID;
        private string iD;

        public DimensionMappingViewModel() { }

        public DimensionMappingViewModel(BICoreModels.Views.OlapDimensionMappingView entity)
        {
            this.CubeID = entity.CubeID;
            this.DataSourceID = entity.DataSourceID;
            DimensionsID = entity.DimensionID;
            FieldID = entity.FieldID;
            ID = entity.ID;
            DimensionDescription = entity.DimensionDescription;
            FieldDescription = entity.FieldDescription;
            FieldName = entity.FieldName;
        }

        /// <summary>
        /// Unlike the view overload above, this leaves DimensionDescription, FieldDescription and
        /// FieldName null.
        /// </summary>
        public DimensionMappingViewModel(OlapDimensionMapping entity)
        {
            this.CubeID = entity.CubeID;
            this.DataSourceID = entity.DataSourceID;
            DimensionsID = entity.DimensionID;
            FieldID = entity.FieldID;
            ID = entity.ID;
        }

        public string ID
        {
            get { return iD; }
            set { iD = value; }
        }

        public string? CubeID
        {
            get { return cubeID; }
            set { cubeID = value; }
        }

        public string? DataSourceID
        {
            get { return dataSourceID; }
            set { dataSourceID = value; }
        }
        /// <summary>
        /// Both constructors fill this from the source's DimensionID property.
        /// </summary>
        public string? DimensionsID
        {
            get { return dimensionsID; }
            set { dimensionsID = value; }
        }
        public string? FieldID
        {
            get { return fieldID; }
            set { fieldID = value; }
        }

        public string? DimensionDescription
        {
            get { return dimensionDescription; }
            set { dimensionDescription = value; }
        }

        public string? FieldDescription
        {
            get { return fieldDescription; }
            set { fieldDescription = value; }
        }

        public string? FieldName
        {
            get { return fieldName; }
            set { fieldName = value; }
        }
    }
}
