/*
 * Gives typed access to the bundle's custom string variables, each wrapped in a WixStringVariable
 * bound to the engine under its variable name. Wrappers are created lazily on first property
 * access and then reused. The Shared policy means every importer, such as the page view models,
 * sees the same instances.
 */
using System;
using System.ComponentModel.Composition;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class WixCustomVariablesRepository
    {
        private readonly IEngine _engine;
        /// <summary>
        /// Each field holds a factory for one variable, and none touches the engine until its
        /// property is read.
        /// </summary>
        private readonly Lazy<WixStringVariable> _currentBrand;
        private readonly Lazy<WixStringVariable> _productVersion;
        private readonly Lazy<WixStringVariable> _releaseNumber;
        private readonly Lazy<WixStringVariable> _installerWindowTitle;
        private readonly Lazy<WixStringVariable> _freshInstall;
        private readonly Lazy<WixStringVariable> _installerLanguage;
        private readonly Lazy<WixStringVariable> _excelLocation;
        private readonly Lazy<WixStringVariable> _applicationBitness;
        private readonly Lazy<WixStringVariable> _installFolder;
        private readonly Lazy<WixStringVariable> _webServerUrl;
        private readonly Lazy<WixStringVariable> _applicationType;

        [ImportingConstructor]
        public WixCustomVariablesRepository(IEngine engine)
        {
            // The factories read _engine only when a value is first requested, which is after this
            // assignment.
            _engine = engine;
            _currentBrand = BuildStringVariable("CurrentBrand");
            _productVersion = BuildStringVariable("ProductVersion");
            _releaseNumber = BuildStringVariable("ReleaseNumber");
            _installerWindowTitle = BuildStringVariable("InstallerWindowTitle");
            _freshInstall = BuildStringVariable("FreshInstall");
            _installerLanguage = BuildStringVariable("InstallerLanguage");
            _excelLocation = BuildStringVariable("ExcelLocation");
            _applicationBitness = BuildStringVariable("ApplicationBitness");
            _installFolder = BuildStringVariable("InstallFolder");
            _webServerUrl = BuildStringVariable("WebServerUrl");
            _applicationType = BuildStringVariable("ApplicationType");
        }

        /// <summary>
        /// The first access runs the factory, and later reads return that same wrapper. Lazy's
        /// default mode is thread-safe, so concurrent first reads still build only one instance.
        /// </summary>
        public WixStringVariable CurrentBrand => _currentBrand.Value;
        public WixStringVariable ProductVersion => _productVersion.Value;
        public WixStringVariable ReleaseNumber => _releaseNumber.Value;
        public WixStringVariable InstallerWindowTitle => _installerWindowTitle.Value;
        public WixStringVariable FreshInstall => _freshInstall.Value;
        public WixStringVariable InstallerLanguage => _installerLanguage.Value;
        public WixStringVariable ExcelLocation => _excelLocation.Value;
        public WixStringVariable ApplicationBitness => _applicationBitness.Value;
        public WixStringVariable InstallFolder => _installFolder.Value;
        public WixStringVariable WebServerUrl => _webServerUrl.Value;
        public WixStringVariable ApplicationType => _applicationType.Value;

        /// <summary>
        /// variableName is passed to WixStringVariable unchanged. For example, the InstallFolder
        /// property uses "InstallFolder", which the finish pages read when saving logs.
        /// </summary>
        private Lazy<WixStringVariable> BuildStringVariable(string variableName)
        {
            return new Lazy<WixStringVariable>(() => new WixStringVariable(_engine, variableName));
        }
    }
}
