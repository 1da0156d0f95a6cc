/*
 * Writeback definition keyed by ids; TopNode roots a tree through each node's Children.
 */
namespace BICoreModels.Views
{
    public class WritebackModel
    {
        public string Id { get; set; }

        public string EnvironmentId { get; set; }

        public string DatasourceId { get; set; }

        public WritebackNodeMapping TopNode { get; set; }
    }
}
