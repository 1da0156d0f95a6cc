/*
 * Gives a call success flag separate from the eviction decision, the name of the impersonating
 * user if any, and a trace event.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.Interfaces;

    public class IsEvictionNeededForUserResponse
    {
        #region Public Properties

        public bool Result { get; set; }

        public bool IsEvictionNeeded { get; set; }

        public string ImpersonatedBy { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        #endregion Public Properties
    }
}
