using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Margin for Lable defination
    /// </summary>
    public class ChartLabelMarginEntity
    {
        /// <summary>
        /// Top
        /// </summary>
        public double Top { get; set; }
        /// <summary>
        /// Bottom
        /// </summary>
        public double Bottom { get; set; }
        /// <summary>
        /// Left
        /// </summary>
        public double Left { get; set; }
        /// <summary>
        /// Right
        /// </summary>
        public double Right { get; set; }
    }
}
