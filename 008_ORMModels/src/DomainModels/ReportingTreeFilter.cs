/*
 * One filter of a reporting tree: an id, its order and a global parameter.
 */
namespace ORMModels.DomainModels
{
    public class ReportingTreeFilter
    {
        public string Id { get; set; }
        public int FilterOrder { get; set; }
        public string GlobalParameter { get; set; }
    }
}
