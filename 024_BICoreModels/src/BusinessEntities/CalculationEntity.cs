namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Saves the LINQ calculation 
    /// expression e.g. create#id pieChart?cat=Product.Category.Category_L4&data=Product.CostLocal.Sum
    /// </summary>
    public class CalculationEntity
    {
        public string CDATA { get; set; }
    }
}
