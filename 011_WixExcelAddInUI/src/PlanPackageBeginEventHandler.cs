/*
 * Sets the requested state of each package as the engine begins planning it. The choice is
 * delegated to the package installation strategy, using an action taken from the shared context
 * helper.
 */
using System;
using System.ComponentModel.Composition;
using Wix.Common.UI;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI
{
    [Export(typeof(IEventHandler<PlanPackageBeginEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class PlanPackageBeginEventHandler : IEventHandler<PlanPackageBeginEventArgs>
    {
        private readonly IContextHelper _contextHelper;
        private readonly IPackageInstallationStrategy _packageInstallationStrategy;

        [ImportingConstructor]
        public PlanPackageBeginEventHandler(IContextHelper contextHelper,
            IPackageInstallationStrategy packageInstallationStrategy)
        {
            _contextHelper = contextHelper;
            _packageInstallationStrategy = packageInstallationStrategy;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, PlanPackageBeginEventArgs args)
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

            engine.LogDebug("Bootstrapper event PlanPackageBegin, package id: " + args.PackageId);

            // A clean install plans every package as an uninstall, whatever the launch action;
            // otherwise the context's launch action is used. For example, CleanInstall true with
            // LaunchAction Install still asks the strategy for Uninstall.
            var state = _contextHelper.CleanInstall
                ? _packageInstallationStrategy.PlanPackage(LaunchAction.Uninstall, args.PackageId)
                : _packageInstallationStrategy.PlanPackage(_contextHelper.LaunchAction, args.PackageId);

            // A null result leaves the engine's default requested state in place.
            if (state is not null)
            {
                args.State = state.Value;
            }
        }
    }
}
