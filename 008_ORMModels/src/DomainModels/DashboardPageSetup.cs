/*
 * Pairs an Id with the dashboard page setup stored as JSON text.
 */
namespace ORMModels.DomainModels
{
    public class DashboardPageSetup
    {
        public string Id { get; set; }
        public string PageSetupJson { get; set; }
    }
}
