/*
 * View model for the licence page. It reads the culture's License.rtf from the bundle execution
 * folder on a long-running task, copies it into memory and builds a FlowDocument from the RTF,
 * which the view binds through LicenseDocument. The LoadLicense command is enabled only while no
 * document is loaded. Errors are logged and shown without leaving the page.
 */
using System;
using System.ComponentModel.Composition;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Input;
using Prism.Commands;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using DataFormats = System.Windows.DataFormats;
using FileStream = System.IO.FileStream;
using MemoryStream = System.IO.MemoryStream;
using Path = System.IO.Path;
using System.Threading;

namespace Wix.ExcelAddIn.UI
{
    [Export]
    [PartCreationPolicy(CreationPolicy.NonShared)]
    public class LicensePageViewModel : PageViewModel
    {
        private readonly WixCustomVariablesRepository _wixCustomVariablesRepository;
        /// <summary>
        /// Null until the RTF has been parsed, and it stays null after a failure.
        /// </summary>
        private FlowDocument _licenseDocument;

        [ImportingConstructor]
        public LicensePageViewModel(WizardViewModel wizardViewModel,
            IEngine engine,
            IContextHelper contextHelper,
            IInteractionService interactionService,
            WixCustomVariablesRepository wixCustomVariablesRepository)
            : base(wizardViewModel, engine, contextHelper, interactionService)
        {
            _wixCustomVariablesRepository = wixCustomVariablesRepository;

            CanCancel = true;
            CanGoToPreviousPage = true;
            CanGoToNextPage = true;
            NextButtonText = "LicensePage_NextButtonText";
            HeaderText = "LicensePage_HeaderText";

            LoadLicense = new DelegateCommand(GetLicenseDocument, () => _licenseDocument == null);
        }

        public ICommand LoadLicense { get; set; }

        public void GetLicenseDocument()
        {
            RunLongRunningTask(t =>
            {
                try
                {
                    // The culture name selects the folder. "fr-FR" reads
                    // ExecutionDirectory\fr-FR\License.rtf, while "es" is redirected and reads
                    // ExecutionDirectory\en\License.rtf, the same file as "en".
                    var licence = ResourceHelper.Instance.CurrentCulture.Name;
                    if (licence == "es")
                    {
                        licence = "en";
                    }
                    var rtfFilePath = Path.Combine(ContextHelper.ExecutionDirectory, $"{licence}\\License.rtf");
                    // Opening throws if the file is missing, and the catch below reports it.
                    using (var fileStream = new FileStream(rtfFilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read))
                    {
                        using (var mStream = new MemoryStream())
                        {
                            if (_wixCustomVariablesRepository.CurrentBrand == "Dratalia")
                            {
                                // When the brand is Dratalia, loading waits one second longer
                                // before the file is copied.
                                Thread.Sleep(1000);
                            }

                            // The whole file is read into memory before the document is built.
                            fileStream.CopyTo(mStream);

                            InteractionService.RunInBackground(() =>
                            {
                                var panel = new FlowDocument();
                                // Rewound after CopyTo, so Load reads the licence from its start.
                                mStream.Position = 0;
                                // TextRange.Load with DataFormats.Rtf fills the empty document
                                // with the parsed RTF content.
                                new TextRange(panel.ContentStart, panel.ContentEnd).Load(mStream, DataFormats.Rtf);
                                // The setter raises property-changed, so the bound view shows the
                                // document and LoadLicense's condition becomes false.
                                LicenseDocument = panel;
                            }, t);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Any failure, including a missing file or malformed RTF, is logged and shown
                    // with its message and stack trace; the document stays null.
                    Engine.LogError("Unable to get the license document", ex);
                    InteractionService.ShowErrorDialog(
                        $"Unable to get the license document because of the following exception: {ex.Message.Trim()}\n{ex.StackTrace?.Trim() ?? string.Empty}",
                        "Error");
                }
            }, string.Empty);
        }

        public FlowDocument LicenseDocument
        {
            get => _licenseDocument;
            set => SetProperty(ref _licenseDocument, value);
        }
    }
}
