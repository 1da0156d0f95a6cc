/*
 * During planning, marks a related bundle for removal when its id is in RelatedBundlesToUpgrade,
 * the list DetectRelatedBundleEventHandler fills with older installed bundles. Bundles not in the
 * list keep whatever requested state they already had.
 */
using System;
using System.ComponentModel.Composition;
using Prism.Events;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Handles WixToolset.BootstrapperApplicationApi.PlanRelatedBundleEventArgs
    /// </summary>
    [Export(typeof(IEventHandler<PlanRelatedBundleEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class PlanRelatedBundleEventHandler
        : IEventHandler<PlanRelatedBundleEventArgs>
    {
        private readonly IContextHelper _contextHelper;

        [ImportingConstructor]
        public PlanRelatedBundleEventHandler(IContextHelper contextHelper)
        {
            _contextHelper = contextHelper;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, PlanRelatedBundleEventArgs args)
        {
            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            // Each listed id is logged and compared, so a duplicate entry only repeats the log and
            // sets Absent again, while an empty list changes nothing.
            foreach (string id in _contextHelper.RelatedBundlesToUpgrade)
            {
                engine.LogInformation("Check for upgrade: product code: " + id + ", bundleId = " + args.BundleId);

                // Ordinal comparison is case-sensitive, so ids must match exactly, including
                // letter case.
                if (string.CompareOrdinal(id, args.BundleId) == 0)
                {
                    engine.LogInformation("setting bundle to Absent");
                    args.State = RequestState.Absent;
                }
            }
        }
    }
}
