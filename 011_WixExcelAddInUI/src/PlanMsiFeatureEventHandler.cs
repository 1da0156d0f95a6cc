/*
 * Lets the package installation strategy choose the requested state of each MSI feature as the
 * engine plans it. The choice is written back into the event arguments.
 */
using System;
using System.ComponentModel.Composition;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI
{
    [Export(typeof(IEventHandler<PlanMsiFeatureEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class PlanMsiFeatureEventHandler : IEventHandler<PlanMsiFeatureEventArgs>
    {
        private readonly IPackageInstallationStrategy _packageInstallationStrategy;

        [ImportingConstructor]
        public PlanMsiFeatureEventHandler(IPackageInstallationStrategy packageInstallationStrategy)
        {
            _packageInstallationStrategy = packageInstallationStrategy;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, PlanMsiFeatureEventArgs args)
        {
            if (command is null)
            {
                throw new ArgumentNullException(nameof(command));
            }

            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            // Logged at information level, unlike the debug-level event logs of the other handlers
            // here, so each planned feature shows up in the normal log.
            engine.LogInformation($"Bootstrapper planning MsiFeature {args.FeatureId} of {args.PackageId}!");

            // The strategy receives the package and feature ids. If it returns null, args.State is
            // left as the engine supplied it.
            var state = _packageInstallationStrategy.PlanMsiFeature(args.PackageId, args.FeatureId);

            if (state is not null)
            {
                args.State = state.Value;
            }
        }
    }
}
