/*
 * Handles an update found during detection by comparing its version with the running bundle's
 * WixBundleVersion. A newer version is registered with the engine through SetUpdate and marks the
 * shared update state Available; an equal or older one marks it Current. Each branch also writes a
 * distinct HResult back into the event arguments.
 */
using System;
using System.ComponentModel.Composition;
using Prism.Events;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    /// <summary>
    /// Handles WixToolset.BootstrapperApplicationApi.DetectUpdateEventArgs
    /// </summary>
    [Export(typeof(IEventHandler<DetectUpdateEventArgs>))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class DetectUpdateEventHandler
        : IEventHandler<DetectUpdateEventArgs>
    {
        private readonly IContextHelper _contextHelper;
        private readonly IWixBuiltInVariablesRepository _wixBuiltInVariablesRepository;

        [ImportingConstructor]
        public DetectUpdateEventHandler(IContextHelper contextHelper,
            IWixBuiltInVariablesRepository wixBuiltInVariablesRepository)
        {
            _contextHelper = contextHelper;
            _wixBuiltInVariablesRepository = wixBuiltInVariablesRepository;
        }

        public void Handle(IBootstrapperCommand command, IEngine engine, DetectUpdateEventArgs args)
        {
            if (engine is null)
            {
                throw new ArgumentNullException(nameof(engine));
            }

            if (args is null)
            {
                throw new ArgumentNullException(nameof(args));
            }

            engine.LogDebug("Bootstrapper event DetectUpdate!");

            WixVersionVariable currentVersion = _wixBuiltInVariablesRepository.WixBundleVersion;

            engine.LogInformation(
                $"Bootstrapper found bundle version {args.Version} at \"{args.UpdateLocation}\", current version: {currentVersion}");

            // Version.Parse throws FormatException on a malformed string. E.g. a found 1.2.0
            // against a current 1.1.5 takes this branch, while 1.1.5 against 1.1.5 takes the next.
            if (Version.Parse(args.Version) > currentVersion)
            {
                // Passes the found update's location, size, hash algorithm and hash on to the
                // engine.
                engine.SetUpdate(null, args.UpdateLocation, args.Size, args.HashAlgorithm, args.Hash, null);
                _contextHelper.BootstrapperUpdateState = BootstrapperUpdateState.Available;
                args.HResult = 1;
            }
            else if (Version.Parse(args.Version) <= currentVersion)
            {
                _contextHelper.BootstrapperUpdateState = BootstrapperUpdateState.Current;
                args.HResult = 2;
            }
        }
    }
}
