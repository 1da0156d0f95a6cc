// Stand-in for WixToolset.BootstrapperApplicationApi (the WiX Burn engine's API for a managed
// bootstrapper application): the application base class. The engine (Engine.cs) calls the On* methods,
// which raise the public events the wizard subscribes to.
using System;
using System.Linq;

namespace WixToolset.BootstrapperApplicationApi
{
    /// <summary>
    /// Declares no members in this stub, while the API's interface carries the engine's callbacks;
    /// Run below casts to BootstrapperApplication, so any other implementation fails with
    /// InvalidCastException.
    /// </summary>
    public interface IBootstrapperApplication { }

    public abstract class BootstrapperApplication : IBootstrapperApplication
    {
        protected IEngine engine;

        /// <summary>
        /// Only these seventeen events exist in this stub; the API's class declares one for each
        /// engine callback, such as CacheBegin or DetectMsiFeature.
        /// </summary>
        public event EventHandler<DetectBeginEventArgs> DetectBegin;
        public event EventHandler<DetectCompleteEventArgs> DetectComplete;
        public event EventHandler<DetectRelatedBundleEventArgs> DetectRelatedBundle;
        public event EventHandler<DetectUpdateBeginEventArgs> DetectUpdateBegin;
        public event EventHandler<DetectUpdateEventArgs> DetectUpdate;
        public event EventHandler<DetectUpdateCompleteEventArgs> DetectUpdateComplete;
        public event EventHandler<DetectPackageCompleteEventArgs> DetectPackageComplete;
        public event EventHandler<PlanRelatedBundleEventArgs> PlanRelatedBundle;
        public event EventHandler<PlanPackageBeginEventArgs> PlanPackageBegin;
        public event EventHandler<PlanMsiFeatureEventArgs> PlanMsiFeature;
        public event EventHandler<PlanCompleteEventArgs> PlanComplete;
        public event EventHandler<ApplyBeginEventArgs> ApplyBegin;
        public event EventHandler<ApplyCompleteEventArgs> ApplyComplete;
        public event EventHandler<ExecutePackageBeginEventArgs> ExecutePackageBegin;
        public event EventHandler<ProgressEventArgs> Progress;
        public event EventHandler<ErrorEventArgs> Error;
        public event EventHandler<ShutdownEventArgs> Shutdown;

        /// <summary>The engine's main call: runs the application's UI or silent flow until it quits.</summary>
        protected internal abstract void Run();

        protected internal virtual void OnCreate(CreateEventArgs args) => engine = args.Engine;

        protected internal virtual void OnDestroy(DestroyEventArgs args) { }

        protected internal virtual void OnDetectBegin(DetectBeginEventArgs args) => DetectBegin?.Invoke(this, args);
        protected internal virtual void OnDetectComplete(DetectCompleteEventArgs args) => DetectComplete?.Invoke(this, args);
        protected internal virtual void OnDetectRelatedBundle(DetectRelatedBundleEventArgs args) => DetectRelatedBundle?.Invoke(this, args);
        protected internal virtual void OnDetectUpdateBegin(DetectUpdateBeginEventArgs args) => DetectUpdateBegin?.Invoke(this, args);
        protected internal virtual void OnDetectUpdate(DetectUpdateEventArgs args) => DetectUpdate?.Invoke(this, args);
        protected internal virtual void OnDetectUpdateComplete(DetectUpdateCompleteEventArgs args) => DetectUpdateComplete?.Invoke(this, args);
        protected internal virtual void OnDetectPackageComplete(DetectPackageCompleteEventArgs args) => DetectPackageComplete?.Invoke(this, args);
        protected internal virtual void OnPlanRelatedBundle(PlanRelatedBundleEventArgs args) => PlanRelatedBundle?.Invoke(this, args);
        protected internal virtual void OnPlanPackageBegin(PlanPackageBeginEventArgs args) => PlanPackageBegin?.Invoke(this, args);
        protected internal virtual void OnPlanMsiFeature(PlanMsiFeatureEventArgs args) => PlanMsiFeature?.Invoke(this, args);
        protected internal virtual void OnPlanComplete(PlanCompleteEventArgs args) => PlanComplete?.Invoke(this, args);
        protected internal virtual void OnApplyBegin(ApplyBeginEventArgs args) => ApplyBegin?.Invoke(this, args);
        protected internal virtual void OnApplyComplete(ApplyCompleteEventArgs args) => ApplyComplete?.Invoke(this, args);
        protected internal virtual void OnExecutePackageBegin(ExecutePackageBeginEventArgs args) => ExecutePackageBegin?.Invoke(this, args);
        protected internal virtual void OnProgress(ProgressEventArgs args) => Progress?.Invoke(this, args);
        protected internal virtual void OnError(ErrorEventArgs args) => Error?.Invoke(this, args);
        protected internal virtual void OnShutdown(ShutdownEventArgs args) => Shutdown?.Invoke(this, args);
    }

    public static class ManagedBootstrapperApplication
    {
        /// <summary>
        /// Hosts the application as Burn would: the command comes from this process's command line
        /// (-quiet/-silent, -passive, -uninstall, -modify, -repair and Name=Value pairs), the engine is
        /// the in-process stand-in with no packages found on the machine.
        /// </summary>
        public static void Run(IBootstrapperApplication application)
        {
            Run(application, new Engine(), BootstrapperCommand.FromArguments(Environment.GetCommandLineArgs().Skip(1)));
        }

        /// <summary>Create, Run, Shutdown, Destroy; returns the exit code the application quit with.</summary>
        public static int Run(IBootstrapperApplication application, Engine engine, IBootstrapperCommand command)
        {
            var ba = (BootstrapperApplication)application;
            engine.Application = ba;
            ba.OnCreate(new CreateEventArgs(engine, command));
            try
            {
                ba.Run();
            }
            finally
            {
                var shutdown = new ShutdownEventArgs();
                ba.OnShutdown(shutdown);
                // The shutdown action is only stored on the engine; nothing here restarts the
                // machine or reloads the application, as Burn does for the matching actions.
                engine.ShutdownAction = shutdown.Action;
                ba.OnDestroy(new DestroyEventArgs());
            }
            return engine.ExitCode ?? 0;
        }
    }
}
