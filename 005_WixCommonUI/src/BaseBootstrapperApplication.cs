/*
 * Base for a WiX bootstrapper application that wires its UI through MEF. OnCreate stores the
 * engine's command, which later steps read. SetupCompositionContainer builds a container from the
 * UI assembly plus those parts of this assembly that the UI does not already export, and registers
 * the application, engine, command, data, container and dispatcher as exports. InitializeEvents
 * then routes public events to exported IEventHandler parts for their argument types. The guard
 * methods report a problem in a message box or on the console and then throw, and OnDestroy
 * disposes the container.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel.Composition.Hosting;
using System.Linq;
using System.Reflection;
using System.Security.Principal;
using System.Threading;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Threading;
using Wix.Common.UI.Resources;
using ComponentModelCatalog = System.ComponentModel.Composition.Primitives.ComposablePartCatalog;
using AssemblyCatalog = System.ComponentModel.Composition.Hosting.AssemblyCatalog;
using AggregateCatalog = System.ComponentModel.Composition.Hosting.AggregateCatalog;
using CompositionContainer = System.ComponentModel.Composition.Hosting.CompositionContainer;
using AttributedModelServices = System.ComponentModel.Composition.AttributedModelServices;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.Common.UI
{
    public abstract class BaseBootstrapperApplication : BootstrapperApplication
    {
        /// <summary>
        /// MEF metadata key holding an export's type identity; together with the contract name it
        /// decides which common parts the UI assembly overrides.
        /// </summary>
        private const string EXPORT_TYPE = "ExportTypeIdentity";

        protected IBootstrapperApplicationData BootstrapperApplicationData { get; } = new BootstrapperApplicationData();

        /// <summary>
        /// Set in OnCreate; the guards, argument parsing and container setup read it, so they must
        /// run after OnCreate.
        /// </summary>
        protected IBootstrapperCommand BootstrapperCommand { get; private set; }

        protected CompositionContainer Container { get; private set; }

        protected override void OnCreate(CreateEventArgs args)
        {
            base.OnCreate(args);
            this.BootstrapperCommand = args.Command;
        }

        protected override void OnDestroy(DestroyEventArgs args)
        {
            base.OnDestroy(args);
            // Null-conditional because the container only exists once SetupCompositionContainer
            // has run.
            Container?.Dispose();
            MessageBoxManager.Unregister();
        }

        protected virtual void AssertRunAsAdmin()
        {
            // Passes only when the current Windows identity is in the built-in Administrators
            // role; otherwise the user is told, in a message box when the UI is visible or on the
            // console otherwise, and the exception stops the caller.
            if (new WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator))
            {
                return;
            }

            if (BootstrapperCommand.IsUIVisible())
            {
                MessageBox.Show(CommonResources.Error_MustRunAsAdmin, "Error", MessageBoxButton.OK, MessageBoxImage.Warning);
            }
            else
            {
                Console.WriteLine(CommonResources.Error_MustRunAsAdmin);
            }

            throw new Exception(CommonResources.Error_MustRunAsAdmin);
        }

        protected void AssertMsiIsNotRunning(string message)
        {
            bool mutexOK = false;

            try
            {
                // Opening this global mutex, or being refused access to it, both mean another
                // Windows Installer run is in progress; only a missing mutex lets the method
                // return quietly.
                using (Mutex.OpenExisting(@"Global\_MSIExecute"))
                {
                    //Means WindowsInstaller is already running
                    mutexOK = true;
                }
            }
            catch (WaitHandleCannotBeOpenedException)
            {
                //Mutex doesn't exist
            }
            catch (UnauthorizedAccessException)
            {
                //Means WindowsInstaller is already running
                mutexOK = true;
            }

            if (!mutexOK)
            {
                return;
            }

            if (BootstrapperCommand.IsUIVisible())
            {
                MessageBox.Show(message, "Error", MessageBoxButton.OK, MessageBoxImage.Warning);
            }
            else
            {
                Console.WriteLine(message);
            }

            throw new InvalidOperationException(message);
        }

        protected virtual void ProcessCommandLineArguments()
        {
            // Command-line values are applied only to the variables that the bundle declares
            // overridable.
            IOverridableVariables overridableVariables = BootstrapperApplicationData.Bundle.OverridableVariables;
            BootstrapperCommand
                .ParseCommandLine()
                .SetOverridableVariables(overridableVariables, engine);
        }

        protected virtual void SetBundleProperties()
        {
            // Stores True or False as produced by bool.ToString, marked as a formatted value.
            engine.SetVariableString("IsInteractive", BootstrapperCommand.IsInteractive().ToString(), true);
        }

        protected virtual void SetupCompositionContainer(Assembly uiAssembly)
        {
            // UI assembly parts come first; common parts with the same contract and type identity
            // are filtered out in GetCommonAssemblyCatalog, so the UI assembly overrides this
            // assembly's defaults.
            AssemblyCatalog uiAssemblyCatalog = new(uiAssembly);
            ComponentModelCatalog commonAssemblyCatalog = GetCommonAssemblyCatalog(uiAssemblyCatalog);
            AggregateCatalog catalog = new(uiAssemblyCatalog, commonAssemblyCatalog);

            Container = new(catalog);

            // Registers the live instances so parts can import them; the cast exports the
            // application under the BootstrapperApplication contract.
            AttributedModelServices.ComposeExportedValue(Container, (BootstrapperApplication)this);
            AttributedModelServices.ComposeExportedValue(Container, engine);
            AttributedModelServices.ComposeExportedValue(Container, BootstrapperCommand);
            AttributedModelServices.ComposeExportedValue(Container, BootstrapperApplicationData);
            // Exports the container itself as ExportProvider, so parts can resolve further exports
            // on demand.
            AttributedModelServices.ComposeExportedValue(Container, (System.ComponentModel.Composition.Hosting.ExportProvider)Container);
            // The dispatcher exported is the one belonging to whichever thread calls this method.
            AttributedModelServices.ComposeExportedValue(Container, Dispatcher.CurrentDispatcher);
        }

        protected virtual void InitializeEvents()
        {
            Type eventHandlerType = typeof(IEventHandler<>);
            // Selects the parameterless generic GetExports<T>() overload; it yields Lazy wrappers,
            // so the check for exports below creates no parts.
            MethodInfo getExports =
                typeof(System.ComponentModel.Composition.Hosting.ExportProvider)
                .GetMethods(BindingFlags.Instance | BindingFlags.Public)
                .Where(m => m.Name.Equals("GetExports", StringComparison.Ordinal))
                .Where(m => m.GetGenericArguments().Length == 1)
                .Where(m => !m.GetParameters().Any()).Single();
            MethodInfo invokeEventHandler =
                typeof(BaseBootstrapperApplication)
                .GetMethod("InvokeEventHandler", BindingFlags.Instance | BindingFlags.NonPublic);

            // Inherited public events are included; an event whose handler type has no generic
            // argument is skipped.
            foreach (EventInfo @event in this.GetType().GetEvents(BindingFlags.Instance | BindingFlags.Public))
            {
                Type type = @event.EventHandlerType;
                Type eventArgsType = type.GenericTypeArguments.SingleOrDefault();

                if (eventArgsType == null)
                {
                    continue;
                }

                // Example: an event of type EventHandler<TArgs> is subscribed only when some part
                // exports IEventHandler<TArgs>; otherwise it stays unsubscribed.
                Type eventHandlerOfTType = eventHandlerType.MakeGenericType(eventArgsType);
                IEnumerable exports = getExports.MakeGenericMethod(eventHandlerOfTType).Invoke(Container, null) as IEnumerable;

                if (exports == null || !exports.Cast<object>().Any())
                {
                    continue;
                }

                MethodInfo method = invokeEventHandler.MakeGenericMethod(eventArgsType);
                // Binds the generic InvokeEventHandler<TArgs> to this instance as the event's
                // delegate type; that method is looked up by name, so renaming it breaks every
                // binding.
                Delegate @delegate = Delegate.CreateDelegate(type, this, method);

                @event.AddEventHandler(this, @delegate);
            }
        }

        private ComponentModelCatalog GetCommonAssemblyCatalog(AssemblyCatalog uiAssemblyCatalog)
        {
            // Collects a (contract name, ExportTypeIdentity) pair for every export of the UI
            // assembly; a missing identity is stored as null.
            var existingExports = new List<Tuple<string, string>>();

            foreach (var definition in uiAssemblyCatalog)
            {
                foreach (var export in definition.ExportDefinitions)
                {
                    export.Metadata.TryGetValue(EXPORT_TYPE, out object metadata);
                    existingExports.Add(new Tuple<string, string>(export.ContractName, metadata != null ? metadata.ToString() : null));
                }
            }

            // Drops a whole common part when any one of its exports matches a UI pair, so a UI
            // part with the same contract replaces it entirely.
            return new AssemblyCatalog(typeof(BaseBootstrapperApplication).Assembly)
                   .Filter(d => !DefinitionExists(existingExports, d));
        }

        private bool DefinitionExists(List<Tuple<string, string>> existingExports, System.ComponentModel.Composition.Primitives.ComposablePartDefinition definition)
        {
            foreach (var export in definition.ExportDefinitions)
            {
                export.Metadata.TryGetValue(EXPORT_TYPE, out object metadata);
                if (existingExports.Any(e => export.ContractName == e.Item1 && metadata.ToString() == e.Item2))
                {
                    return true;
                }
            }
            return false;
        }

        private void InvokeEventHandler<T>(object sender, T args) where T : EventArgs
        {
            // Resolved again on every raise, so a shared part is reused while a non-shared one is
            // created for each event; MEF throws when more than one export matches.
            IEventHandler<T> eventHandler = Container.GetExportedValueOrDefault<IEventHandler<T>>();
            // Other senders are ignored; the handler receives the sender's command and engine
            // along with the event arguments.
            if (eventHandler == null || !(sender is BaseBootstrapperApplication bootstrapperApp)) { return; }
            eventHandler.Handle(bootstrapperApp.BootstrapperCommand, bootstrapperApp.engine, args);
        }

        /// <summary>
        /// Kicks off an async check for the latest .NET hosting bundle.
        /// If its URL is resolved online, it overrides the embedded URL in DotNetInstallerUrl.
        /// </summary>
        protected void StartDotNetVersionCheck(string dotNetMajorVersion = "10.0")
        {
            // Runs without the caller waiting, and every exception is logged instead of thrown;
            // when no URL is resolved the variable keeps its embedded value.
            _ = Task.Run(async () =>
            {
                try
                {
                    var releaseService = new DotNetReleaseService(engine, dotNetMajorVersion);
                    string latestUrl = await releaseService.GetDownloadUrlAsync();

                    if (latestUrl is not null)
                    {
                        // Written unformatted, so the URL is stored exactly as given.
                        engine.SetVariableString("DotNetInstallerUrl", latestUrl, false);
                        engine.LogInformation($"Online .NET {dotNetMajorVersion} hosting bundle URL resolved — will download at install time.");
                    }
                    else
                    {
                        engine.LogInformation($"Could not resolve online .NET {dotNetMajorVersion} hosting bundle URL — will use embedded fallback.");
                    }
                }
                catch (Exception ex)
                {
                    engine.LogError($"Unexpected error during .NET {dotNetMajorVersion} version check: {ex.Message}");
                }
            });
        }
    }
}
