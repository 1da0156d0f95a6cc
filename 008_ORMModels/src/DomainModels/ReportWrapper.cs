/*
 * Groups a Report with related data: a reporting tree, processes keyed by string, process
 * parameter pages and stored procedures tagged with a process id. It has no logic of its own, and
 * every property is a plain getter and setter over a private field.
 */
namespace ORMModels.DomainModels
{
    public class ReportWrapper
    {
        /// <summary>
        /// This is the only field without an initializer, so ReportingTree is null until assigned,
        /// while the other four start as empty collections or a new Report.
        /// </summary>
        private BICoreModels.ViewModels.ReportingTreeWithNodesViewModel reportingTree;
        private System.Collections.Generic.Dictionary<string, BICoreModels.BusinessEntities.BIProcess> processes = new System.Collections.Generic.Dictionary<string, BICoreModels.BusinessEntities.BIProcess>();
        private System.Collections.Generic.List<BICoreModels.ViewModels.ProcessParameterPageViewModel> processParameters = new System.Collections.Generic.List<BICoreModels.ViewModels.ProcessParameterPageViewModel>();
        private System.Collections.Generic.List<BICoreModels.BusinessEntities.StoredProcedureEntityWithProcessID> storedProcedures = new System.Collections.Generic.List<BICoreModels.BusinessEntities.StoredProcedureEntityWithProcessID>();
        private Report report = new Report();

        public ReportWrapper()
        {
        }

        /// <summary>
        /// The setters replace the instance without a null check, so assigning null here undoes the
        /// non-null default.
        /// </summary>
        public System.Collections.Generic.Dictionary<string, BICoreModels.BusinessEntities.BIProcess> Processes
        {
            get { return this.processes; }
            set { this.processes = value; }
        }

        public System.Collections.Generic.List<BICoreModels.ViewModels.ProcessParameterPageViewModel> ProcessParameters
        {
            get { return this.processParameters; }
            set { this.processParameters = value; }
        }

        public System.Collections.Generic.List<BICoreModels.BusinessEntities.StoredProcedureEntityWithProcessID> StoredProcedures
        {
            get { return this.storedProcedures; }
            set { this.storedProcedures = value; }
        }

        public Report Report
        {
            get { return this.report; }
            set { this.report = value; }
        }

        public BICoreModels.ViewModels.ReportingTreeWithNodesViewModel ReportingTree
        {
            get { return this.reportingTree; }
            set { this.reportingTree = value; }
        }
    }
}
