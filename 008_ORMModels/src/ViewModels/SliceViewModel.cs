/*
 * Holds one cube slice: its id, cube id, description, main-slice and reload flags, parent id and
 * name, record count, and lists of selected and available dimensions. Both mapping constructors
 * copy the scalar members and wrap each source dimension in a DimensionsForSliceViewModel added to
 * DimensionsSelected. Neither constructor touches DimensionsAvailable, which stays empty.
 * QtyDimensions is computed from DimensionsSelected on every read rather than stored.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace ORMModels.ViewModels
{
    public class SliceViewModel
    {
        string iD;
        string cubeID;
        string description;
        bool isMainSlice;
        string parentID;
        string parentName;
        /// <summary>
        /// The count is a long, so values beyond the int range are kept.
        /// </summary>
        long recordCount;
        bool reloadSlice;
        bool isNew; 
        /// <summary>
        /// Both lists start empty, so the constructors can call Add without allocating. Assigning
        /// null through a property removes that starting list.
        /// </summary>
        List<DimensionsForSliceViewModel> dimensionsSelected = new List<DimensionsForSliceViewModel>();
        List<DimensionsForSliceViewModel> dimensionsAvailable = new List<DimensionsForSliceViewModel>();


        public string ID
        {
            get
            {
                return iD;
            }

            set
            {
                iD = value;
            }
        }

        public string CubeID
        {
            get
            {
                return cubeID;
            }

            set
            {
                cubeID = value;
            }
        }

        public string Description
        {
            get
            {
                return description;
            }

            set
            {
                description = value;
            }
        }

        public bool IsMainSlice
        {
            get
            {
                return isMainSlice;
            }

            set
            {
                isMainSlice = value;
            }
        }

        public string ParentID
        {
            get
            {
                return parentID;
            }

            set
            {
                parentID = value;
            }
        }

        public string ParentName
        {
            get
            {
                return parentName;
            }

            set
            {
                parentName = value;
            }
        }

        public long RecordCount
        {
            get
            {
                return recordCount;
            }

            set
            {
                recordCount = value;
            }
        }

        public bool ReloadSlice
        {
            get
            {
                return reloadSlice;
            }

            set
            {
                reloadSlice = value;
            }
        }

        /// <summary>
        /// Reading returns the current count of DimensionsSelected, and the setter throws its value
        /// away, so assignments have no effect. For example, after two dimensions are added it
        /// reads 2 whatever was assigned. If DimensionsSelected has been set to null, reading it
        /// throws ArgumentNullException.
        /// </summary>
        public int QtyDimensions { get => DimensionsSelected.Count(); set { } }

        public bool IsNew
        {
            get
            {
                return isNew;
            }

            set
            {
                isNew = value;
            }
        }

        public List<DimensionsForSliceViewModel> DimensionsSelected { get => dimensionsSelected; set => dimensionsSelected = value; }
        /// <summary>
        /// No constructor fills this list, so it is empty until a caller populates it.
        /// </summary>
        public List<DimensionsForSliceViewModel> DimensionsAvailable { get => dimensionsAvailable; set => dimensionsAvailable = value; }

        public SliceViewModel() { }

        /// <summary>
        /// Copies eight scalar members from the view, including ParentName, then converts the
        /// view's dimensions. A null entity throws on the first read.
        /// </summary>
        public SliceViewModel(Views.SliceWithParentView entity)
        {
            ID = entity.ID;
            CubeID = entity.CubeID;
            Description = entity.Description;
            IsMainSlice = entity.IsMainSlice;
            ParentID = entity.ParentID;
            ParentName = entity.ParentName;
            RecordCount = entity.RecordCount;
            ReloadSlice = entity.ReloadSlice;

            // Each source dimension adds exactly one entry to the list created at field
            // initialization. A slice with three dimensions gives three entries and a
            // QtyDimensions of 3. A null Dimensions collection throws NullReferenceException here.
            foreach (var d in entity.Dimensions)
                DimensionsSelected.Add(new DimensionsForSliceViewModel(d));

        }

        /// <summary>
        /// Reads the slice id from the entity's Id member. No parent name is copied, so ParentName
        /// stays null on this path.
        /// </summary>
        public SliceViewModel(DomainModels.CubeSlice entity)
        {
            ID = entity.Id;
            CubeID = entity.CubeID;
            Description = entity.Description;
            IsMainSlice = entity.IsMainSlice;
            ParentID = entity.ParentID;
            RecordCount = entity.RecordCount;
            ReloadSlice = entity.ReloadSlice;

            // Each domain dimension is wrapped in its own view model and appended in source order.
            // A null collection throws here.
            foreach (var d in entity.Dimensions)
                DimensionsSelected.Add(new DimensionsForSliceViewModel(d));

        }
    }
}
