/*
 * Models a node in a tree of pivot values, each with a value, description, an optional original
 * value for temporary dimension items, a position index and child nodes. Every constructor starts
 * Children empty and, unless an index is passed, sets Index to -1.
 */
using BICoreModels.Interfaces;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class PivotEntity : IPivotEntity, ILoadBlockEntity
    {
        public string Value { get; set; }

        /// <summary>
        /// Original value for representing temp dimension
        /// </summary>
        public string OriginalValue { get; set; }

        public string Descrption { get; set; }
        public List<PivotEntity> Children { get; set; }

        public int Index { get; set; }

        /// <summary>
        /// Indicator for Temp dim items
        /// </summary>
        public bool IsMissingPivot { get; set; } = false;

        /// <summary>
        /// Value starts as an empty string here rather than null.
        /// </summary>
        public PivotEntity()
        {
            Children = new List<PivotEntity>();
            Index = -1;
            this.Value = string.Empty;
        }
        public PivotEntity(string value)
        {
            this.Value = value;
            Index = -1;
            Children = new List<PivotEntity>();
        }

        public PivotEntity(string value, string originalValue, string description)
        {
            this.Value = value;
            this.OriginalValue = originalValue;
            this.Index = -1;
            this.Descrption = description;
            Children = new List<PivotEntity>();
        }
        /// <summary>
        /// Only this constructor takes Index from the caller; OriginalValue and Descrption stay
        /// null.
        /// </summary>
        public PivotEntity(string value, int index)
        {
            this.Value = value;

            this.Index = index;
            Children = new List<PivotEntity>();
        }

    }


}
