/*
 * Sorts related bundles reported during detection by comparing this bundle's version with each one
 * and recording the outcome in the shared IContextHelper. Only upgrade relations are compared, and
 * uninstall or modify runs skip the handler entirely. An installed bundle older than this one has
 * its product code added to RelatedBundlesToUpgrade, which PlanRelatedBundleEventHandler later
 * reads to request that bundle's removal.
 */
using System;
using System.ComponentModel.Composition;
using Prism.Events;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    [Export(typeof(IEventHandler<DetectRelatedBundleEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class DetectRelatedBundleEventHandler
        : IEventHandler<DetectRelatedBundleEventArgs>
    {
        private readonly IContextHelper _contextHelper;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;

        [ImportingConstructor]
        public DetectRelatedBundleEventHandler(IContextHelper contextHelper,
            IWixBuiltInVariablesRepository wixBuiltInVariablesRepository)
        {
            _contextHelper = contextHelper;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, DetectRelatedBundleEventArgs args)
        {
            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            // Returning here leaves VersionStatus and the upgrade list untouched for uninstall and
            // modify runs.
            if (_contextHelper.LaunchAction is LaunchAction.Uninstall or LaunchAction.Modify)
            {
                return;
            }

            engine.LogInformation(
                $"Bootstrapper_DetectRelatedBundle: Bundle {args.ProductCode}, relation type: {args.RelationType}");

            if (args.RelationType == RelationType.Upgrade)
            {
                WixVersionVariable version = _wixBuiltInVariablesRepository.WixBundleVersion;

                // Arguments are this bundle then the related one, so 1 means this bundle is newer;
                // e.g. 2.0 against an installed 1.5 gives 1. Values other than -1, 0 and 1 match
                // no case and change nothing.
                int versionComparison = engine.CompareVersions(version, args.Version);

                switch (versionComparison)
                {
                    case -1:
                        engine.LogInformation(
                            $"A newer version of {_wixBuiltInVariablesRepository.WixBundleName} is already installed");
                        _contextHelper.VersionStatus = VersionStatus.NewerAlreadyInstalled;
                        break;

                    case 0:
                        engine.LogInformation($"This version of {_wixBuiltInVariablesRepository.WixBundleName} is already installed");
                        _contextHelper.VersionStatus = VersionStatus.Current;
                        break;

                    case 1:
                        engine.LogInformation("Adding product " + args.ProductCode + " to list of bundles to update");
                        _contextHelper.RelatedBundlesToUpgrade.Add(args.ProductCode);

                        // VersionStatus is overwritten by every upgrade relation, so with several
                        // it reflects the last one reported.
                        _contextHelper.VersionStatus = VersionStatus.OlderInstalled;

                        break;
                }
            }
        }
    }
}
