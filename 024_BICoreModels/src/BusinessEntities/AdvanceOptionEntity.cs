using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace BICoreModels.BusinessEntities
{
    public class AdvanceOptionEntity
    {
        /// <summary>
        /// Sort Base On property in Side Bar
        /// </summary>
        public SortBaseOnEntity SortBaseOn { get; set; } = new SortBaseOnEntity();

        /// <summary>
        /// Show First Property in Side Bar
        /// </summary>
        public ShowFirstEntity ShowFirst { get; set; } = new ShowFirstEntity();

        /// <summary>
        /// Special Summary Function
        /// </summary>
        public SpecialSummaryFunctionEntity SpecialSummaryFunction { get; set; } = new SpecialSummaryFunctionEntity();
    }
}
