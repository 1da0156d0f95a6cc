using System.Collections.Generic;

namespace BICoreModels.Views
{
    /// <summary>
    /// Success defaults to true, so only a failure needs to set it.
    /// </summary>
    public class WritebackOperationResult
    {
        public bool Success { get; set; } = true;

        public string NodeId { get; set; }

        /// <summary>
        /// No default is given, so this is null until results are added.
        /// </summary>
        public List<SingleOperationResult> OperationResults { get; set; }

        public int RowsAffected { get; set; }

        public string ErrorMessage { get; set; }
    }

    /// <summary>
    /// The outcome of one command on one node. RowAffected is singular here, while the overall
    /// result uses RowsAffected.
    /// </summary>
    public class SingleOperationResult
    {
        /// <summary>
        /// Node ID to which this result applies
        /// </summary>
        public string Id { get; set; }

        /// <summary>
        /// Determines whether the operation was successful or not
        /// </summary>
        public bool Success { get; set; }

        /// <summary>
        /// the number of rows affected by the command (if any)
        /// </summary>
        public int RowAffected { get; set; }

        /// <summary>
        /// Auto Increment (scope_identity) value
        /// </summary>
        public string AffectedId { get; set; }

        /// <summary>
        /// Relevant error message
        /// </summary>
        public string ErrorMessage { get; set; }
    }
}
