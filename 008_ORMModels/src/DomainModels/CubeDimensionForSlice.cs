/*
 * Pairs a dimension identifier with its order position. Both properties only read and write their
 * backing fields.
 */
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class CubeDimensionForSlice
    {
        private string _dimesionID;
        /// <summary>
        /// Is 0 when the parameterless constructor is used.
        /// </summary>
        private int _dimensionOrder;

        public CubeDimensionForSlice()
        { }

        public CubeDimensionForSlice(string dimensionID, int dimensionOrder)
        {
            this.DimensionID = dimensionID;
            this.DimensionOrder = dimensionOrder;
        }

        #region Properties

        public string DimensionID
        {
            get { return _dimesionID; }
            set { _dimesionID = value; }
        }

        public int DimensionOrder
        {
            get { return _dimensionOrder; }
            set { _dimensionOrder = value; }
        }
        #endregion Properties
    }
}
