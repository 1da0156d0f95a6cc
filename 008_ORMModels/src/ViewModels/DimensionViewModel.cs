/*
 * View models for cube dimensions. DimensionViewModel copies a CubeDimension's key fields, data
 * type details and audit fields, plus the IDs of its slices. SlicesForDimensionViewModel keeps one
 * slice ID together with its order value. With the parameterless constructors, every field starts
 * at its default, ready for binding or manual filling.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class DimensionViewModel
    {
        private string iD;
        private string? cubeID;
        private string? description;
        private string fieldKey;
        private string dataType;
        private int? dataPrecision;
        private int? dataScale;

        private string? parentId;
        private bool isDescription;
        private DateTime createdDate;
        private DateTime modifiedDate;
        private string createdBy;
        private string modifiedBy;
        /// <summary>
        /// This is null until Slices is assigned, and only the entity constructor fills it.
        /// </summary>
        private List<string> slices;
        /// <summary>
        /// The entity constructor never sets this, so loaded dimensions report false unless a
        /// caller sets it.
        /// </summary>
        private bool isNew;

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
        public string? Description
        {
            get { return description; }
            set { description = value; }
        }
        public string FieldKey
        {
            get { return fieldKey; }
            set { fieldKey = value; }
        }
        public string DataType
        {
            get { return dataType; }
            set { dataType = value; }
        }
        public int? DataPrecision
        {
            get { return dataPrecision; }
            set { dataPrecision = value; }
        }
        public int? DataScale
        {
            get { return dataScale; }
            set { dataScale = value; }
        }

        public string? ParentId
        {
            get { return parentId; }
            set { parentId = value; }
        }
        public bool IsDescription
        {
            get { return isDescription; }
            set { isDescription = value; }
        }
        public DateTime CreatedDate
        {
            get { return createdDate; }
            set { createdDate = value; }
        }
        public DateTime ModifiedDate
        {
            get { return modifiedDate; }
            set { modifiedDate = value; }
        }
        public string CreatedBy
        {
            get { return createdBy; }
            set { createdBy = value; }
        }
        public string ModifiedBy
        {
            get { return modifiedBy; }
            set { modifiedBy = value; }
        }

        /// <summary>
        /// This holds only slice IDs. Each slice's order value is not kept here.
        /// </summary>
        public List<string>? Slices
        {
            get { return slices; }
            set { slices = value; }
        }
        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }
        }
        public DimensionViewModel() { }
        /// <summary>
        /// Copies every field except IsNew, which therefore stays false.
        /// </summary>
        public DimensionViewModel(CubeDimension entity)
        {
            this.CreatedBy = entity.CreatedBy;
            this.CreatedDate = entity.CreatedDate;
            this.CubeID = entity.CubeID;
            this.DataType = entity.DataType;
            this.Description = entity.Description;
            this.FieldKey = entity.FieldKey;
            this.ID = entity.ID;
            this.ParentId = entity.ParentId;
            // Projects each slice to its SliceID in the order the entity enumerates them. For
            // example, slices (B, order 2) then (A, order 1) become ["B", "A"].
            this.Slices = entity.Slices.Select(e => e.SliceID).ToList(); //order is removed 
            this.DataPrecision = entity.DataPrecision;
            this.DataScale = entity.DataScale;
            this.IsDescription = entity.IsDescription;
            this.ModifiedBy = entity.ModifiedBy;
            this.ModifiedDate = entity.ModifiedDate;
        }
    }

    /// <summary>
    /// Carries SliceID and Order together, whereas DimensionViewModel.Slices keeps only the ID.
    /// </summary>
    public class SlicesForDimensionViewModel
    {
        private string sliceID;
        private int order;
        public SlicesForDimensionViewModel() { }

        public SlicesForDimensionViewModel(CubeSliceForDimension entity)
        {
            this.SliceID = entity.SliceID;
            this.Order = entity.Order;
        }

        public string SliceID
        {
            get { return sliceID; }
            set { sliceID = value; }
        }
        public int Order
        {
            get { return order; }
            set { order = value; }
        }
    }
}
