/*
 * Base view model for the installer wizard pages. It exposes localised button and header texts,
 * the enable flags behind the Cancel, Next and Back commands, and a spinner flag. Next runs an
 * overridable confirmation, then validation on a background task, and either shows the errors or
 * moves the wizard on. Back and other work use the same long-running helper, which disables wizard
 * navigation and shows the spinner until the task ends. Each run replaces the shared cancellation
 * source, which Cancel and Back cancel.
 */
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows.Input;
using WixToolset.BootstrapperApplicationApi;
using Wix.Common.UI;
using Prism.Commands;
using Prism.Mvvm;

namespace Wix.ExcelAddIn.UI;

public abstract class PageViewModel : BindableBase
{
    /// <summary>
    /// The text fields hold resource keys, not display text; each matching getter translates its
    /// key through ResourceHelper on every read.
    /// </summary>
    private string _backButtonText;
    private bool _canCancel;
    private string _cancelButtonText;
    private bool _canGoToNextPage;
    private bool _canGoToPreviousPage;
    private bool _spinner;
    private string _spinnerText;
    private string _nextButtonText;
    private string _headerText;

    private CancellationToken _cancellationToken;
    /// <summary>
    /// Replaced by every RunLongRunningTask call, so Cancel and Back only cancel the task started
    /// most recently.
    /// </summary>
    private CancellationTokenSource _tokenSource = new CancellationTokenSource();

    protected PageViewModel(WizardViewModel wizardViewModel, IEngine engine, IContextHelper contextHelper, IInteractionService interactionService)
    {
        WizardViewModel = wizardViewModel ?? throw new ArgumentNullException(nameof(wizardViewModel));
        Engine = engine ?? throw new ArgumentNullException(nameof(engine));
        ContextHelper = contextHelper ?? throw new ArgumentNullException(nameof(contextHelper));
        InteractionService = interactionService;

        // Cancels the running task's token before calling Shutdown with 1602; the command is
        // enabled only while CanCancel is true.
        CancelCommand = new DelegateCommand(() =>
        {
            _tokenSource.Cancel();
            InteractionService.Shutdown(1602);
        },
        () => CanCancel);

        NextPageCommand = new DelegateCommand(BeginNextPhase,
            () => CanGoToNextPage);

        // Cancels any running task first, then navigates back on a new background task with its
        // own token source.
        PreviousPageCommand = new DelegateCommand(() =>
        {
            _tokenSource.Cancel();
            RunLongRunningTask(GoToPreviousPage);
        },
        () => CanGoToPreviousPage);

        CancelButtonText = "Wizard_CancelButtonText";
        BackButtonText = "Wizard_BackButtonText";
        HeaderText = "Wizard_HeaderText";
        NextButtonText = "Wizard_NextButtonText";
        // Before the progress page the Next key names the action instead, e.g. Uninstall gives
        // "Wizard_UninstallButtonText"; any other action keeps the "Wizard_NextButtonText" key
        // just assigned.
        if (WizardViewModel.NextPageType == PageType.ProgressPage)
        {
            NextButtonText = ContextHelper.LaunchAction switch
            {
                LaunchAction.Install => "Wizard_InstallButtonText",
                LaunchAction.Uninstall => "Wizard_UninstallButtonText",
                LaunchAction.UpdateReplace => "Wizard_UpdateButtonText",
                _ => _nextButtonText,
            };
        }

        SpinnerText = Localisation.Loading;
        Spinner = false;

        // The getters resolve keys at read time, so when the resource helper reports a change
        // these notifications make bound controls read the translated text again.
        ResourceHelper.Instance.PropertyChanged += (s, a) =>
        {
            OnPropertyChanged(new PropertyChangedEventArgs(nameof(CancelButtonText)));
            OnPropertyChanged(new PropertyChangedEventArgs(nameof(BackButtonText)));
            OnPropertyChanged(new PropertyChangedEventArgs(nameof(NextButtonText)));
            OnPropertyChanged(new PropertyChangedEventArgs(nameof(HeaderText)));
        };
    }

    public WizardViewModel WizardViewModel { get; }

    public IEngine Engine { get; }

    protected IContextHelper ContextHelper { get; }

    protected IInteractionService InteractionService { get; }

    public virtual ICommand CancelCommand { get; protected set; }

    public virtual ICommand NextPageCommand { get; protected set; }

    public virtual ICommand PreviousPageCommand { get; protected set; }

    public string CancelButtonText
    {
        get => ResourceHelper.Instance[_cancelButtonText];
        set => SetProperty(ref _cancelButtonText, value);
    }
    public string NextButtonText
    {
        get => ResourceHelper.Instance[_nextButtonText];
        set => SetProperty(ref _nextButtonText, value);
    }

    public string BackButtonText
    {
        get => ResourceHelper.Instance[_backButtonText];
        set => SetProperty(ref _backButtonText, value);
    }

    public string HeaderText
    {
        get => ResourceHelper.Instance[_headerText];
        set => SetProperty(ref _headerText, value);
    }

    public bool Spinner
    {
        get => _spinner;
        set => SetProperty(ref _spinner, value);
    }

    public bool CanCancel
    {
        get => _canCancel;
        set => SetProperty(ref _canCancel, value);
    }

    public bool CanGoToPreviousPage
    {
        get => _canGoToPreviousPage;
        set => SetProperty(ref _canGoToPreviousPage, value);
    }

    public bool CanGoToNextPage
    {
        get => _canGoToNextPage;
        set => SetProperty(ref _canGoToNextPage, value);
    }

    public string SpinnerText
    {
        get => _spinnerText;
        set => SetProperty(ref _spinnerText, value);
    }

    /// <summary>
    /// Confirmation can stop the flow. ValidatePage then runs on a background task. A non-empty
    /// error list is shown one message per line and keeps the wizard on this page. An empty list
    /// plans the launch action when the next page is the progress page, and otherwise navigates to
    /// that page.
    /// </summary>
    public void BeginNextPhase()
    {
        if (!Confirmation())
        {
            return;
        }

        RunLongRunningTask(ValidatePage, validateResult =>
        {
            // A null list leaves the wizard where it is.
            if (validateResult == null)
            {
                return;
            }

            if (validateResult.Any())
            {
                InteractionService.ShowErrorDialog(string.Join(Environment.NewLine, validateResult), "Error");
            }
            else
            {
                var pageType = WizardViewModel.NextPageType;
                if (pageType == PageType.ProgressPage)
                {
                    WizardViewModel.PlanLaunchAction();
                }
                else
                {
                    WizardViewModel.GoToNextPage(pageType);
                }
            }
        });
    }

    /// <summary>
    /// Override to ask the user before leaving the page; returning false stops BeginNextPhase
    /// before validation starts.
    /// </summary>
    protected virtual bool Confirmation()
    {
        return true;
    }

    /// <summary>
    /// Runs off the UI thread. Return error messages, an empty list to continue, or null to do
    /// nothing.
    /// </summary>
    protected virtual List<string> ValidatePage(CancellationToken cancellationToken)
    {
        return new List<string>();
    }

    private void GoToPreviousPage(CancellationToken cancellationToken)
    {
        WizardViewModel.GoToPreviousPage();
    }

    /// <summary>
    /// Passed to Await as the error handler for the background chains started by both
    /// RunLongRunningTask overloads.
    /// </summary>
    private void HandleError(Exception ex)
    {
        // Handle cancel
        if (ex.GetInnerExceptions().Any(e => e is OperationCanceledException))
        {
            // Cancellation anywhere among the inner exceptions is only logged, with no dialog.
            Engine.LogError("Operation Cancelled");
        }
        else
        {
            // Builds one text from each exception down the InnerException chain, message then
            // stack trace, with a blank line between them; a missing stack trace adds an empty
            // string.
            var error = ex.Message.Trim() + "\n" + (ex.StackTrace?.Trim() ?? string.Empty);
            while (ex.InnerException is not null)
            {
                ex = ex.InnerException;
                error += "\n\n" + ex.Message.Trim() + "\n" + (ex.StackTrace?.Trim() ?? string.Empty);
            }

            // ex now refers to the innermost exception, since the loop reassigned it.
            Engine.LogError("Critical bootstrapper exception", ex);
            InteractionService.ShowErrorDialog(error, "Error");
        }
    }

    /// <summary>
    /// Creates a fresh token source, runs the action on the thread pool and routes errors to
    /// HandleError; it returns without waiting.
    /// </summary>
    public void RunLongRunningTask(Action<CancellationToken> action, string spinnerText = "")
    {
        _tokenSource = new CancellationTokenSource();
        _cancellationToken = _tokenSource.Token;
        // eliminate compiler warning, we want to fire & forget (as per WixToolset.Bootstrapper.UX pattern)
        LongRunningTask(Task.Run(() => action(_cancellationToken)), spinnerText).Await(HandleError);
    }

    private async Task LongRunningTask(Task action, string spinnerText = "")
    {
        // Blank or whitespace text keeps the current SpinnerText.
        if (!string.IsNullOrWhiteSpace(spinnerText))
        {
            SpinnerText = spinnerText;
        }
        // Saves both navigation flags so that the finally block restores them as they were, rather
        // than simply re-enabling them, even when the task throws.
        var oldNextEnabled = WizardViewModel.NextEnabled;
        var oldPreviousEnabled = WizardViewModel.PreviousEnabled;
        WizardViewModel.NextEnabled = false;
        WizardViewModel.PreviousEnabled = false;
        Spinner = true;

        try
        {
            // ConfigureAwait(true) resumes on the captured context, so the finally updates run
            // there rather than on a pool thread.
            await action.ConfigureAwait(true);
        }
        finally
        {
            Spinner = false;
            WizardViewModel.NextEnabled = oldNextEnabled;
            WizardViewModel.PreviousEnabled = oldPreviousEnabled;
        }
    }

    /// <summary>
    /// actionCompleted runs only with a non-null result. The continuation gets the same token, so
    /// cancelling the source before the continuation starts skips it.
    /// </summary>
    public void RunLongRunningTask<T>(Func<CancellationToken, T> action, Action<T> actionCompleted, string spinnerText = "")
    {
        _tokenSource = new CancellationTokenSource();
        _cancellationToken = _tokenSource.Token;
        // eliminate compiler warning, we want to fire & forget (as per WixToolset.Bootstrapper.UX pattern)
        LongRunningTask(Task.Run(() => action(_cancellationToken)), spinnerText)
            .ContinueWith(x =>
            {
                if (x != null && x.Result != null)
                {
                    actionCompleted(x.Result);
                }
            }, _cancellationToken)
        .Await(HandleError);
    }

    private async Task<T> LongRunningTask<T>(Task<T> action, string spinnerText = "")
    {
        if (!string.IsNullOrWhiteSpace(spinnerText))
        {
            SpinnerText = spinnerText;
        }
        var oldNextEnabled = WizardViewModel.NextEnabled;
        var oldPreviousEnabled = WizardViewModel.PreviousEnabled;
        WizardViewModel.NextEnabled = false;
        WizardViewModel.PreviousEnabled = false;
        Spinner = true;

        T result = default;

        try
        {
            result = await action.ConfigureAwait(true);
        }
        finally
        {
            Spinner = false;
            WizardViewModel.NextEnabled = oldNextEnabled;
            WizardViewModel.PreviousEnabled = oldPreviousEnabled;
        }

        return result;
    }

    /// <summary>
    /// Overload for properties backed by a WiX variable. Set's return value decides whether
    /// PropertyChanged is raised, and the caller's member name becomes the property name.
    /// </summary>
    protected void SetProperty<T>(IWixVariable<T> storage, T value, [CallerMemberName] string propertyName = null)
    {
        if (storage is null)
        {
            throw new ArgumentNullException(nameof(storage));
        }

        if (storage.Set(value))
        {
            OnPropertyChanged(new PropertyChangedEventArgs(propertyName));
        }
    }
}
