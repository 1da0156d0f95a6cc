/*
 * Represents a dashboard view with an ID and description; ItemsCollection starts as an empty list,
 * not null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class DashBoardView 
    {
        public List<DashBoardItemView> ItemsCollection { get; set; } = new List<DashBoardItemView>();
        public string DashBoardViewID { get; set; }
        public string DashBoardViewDescription { get; set; }
    }
}
