/*
 * Logs each package's detection result and may mark the run as a clean install. That happens only
 * for the add-in package, only while CleanInstall is still false, and only when an interactive run
 * resumes after a reboot with the package absent. Because of the guard, a true value is never
 * reset by later events.
 */
using System;
using System.ComponentModel.Composition;

using WixToolset.BootstrapperApplicationApi;

using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IEventHandler<DetectPackageCompleteEventArgs>))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class DetectPackageCompleteEventHandler : IEventHandler<DetectPackageCompleteEventArgs>
{
    private readonly IContextHelper _contextHelper;

    [ImportingConstructor]
    public DetectPackageCompleteEventHandler(IContextHelper contextHelper)
    {
        _contextHelper = contextHelper;
    }

    public void Handle(IBootstrapperCommand command, IEngine engine, DetectPackageCompleteEventArgs args)
    {
        if (command == null)
        {
            throw new ArgumentNullException(nameof(command));
        }
        if (engine == null)
        {
            throw new ArgumentNullException(nameof(engine));
        }
        if (args == null)
        {
            throw new ArgumentNullException(nameof(args));
        }
        engine.LogDebug($"Package detection complete: {args.PackageId}, State: {args.State}");
        if (args.PackageId == PackageConfiguration.ApplicationInstaller && !_contextHelper.CleanInstall)
        {
            // For example, an interactive reboot resume with the add-in package absent gives true.
            // The same resume with the package present gives false and leaves the flag unchanged.
            _contextHelper.CleanInstall = command.IsInteractive() && command.Resume == ResumeType.Reboot && args.State == PackageState.Absent;
        }
    }
}
