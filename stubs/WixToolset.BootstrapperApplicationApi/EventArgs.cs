// Stand-in for WixToolset.BootstrapperApplicationApi (the WiX Burn engine's API for a managed
// bootstrapper application): the event arguments the engine hands the application, with the members
// the wizard reads or sets. Settable members are read back by the engine after the event.
using System;

namespace WixToolset.BootstrapperApplicationApi
{
    public abstract class HResultEventArgs : EventArgs
    {
        public int HResult { get; set; }
    }

    public class CreateEventArgs : HResultEventArgs
    {
        public CreateEventArgs(IEngine engine, IBootstrapperCommand command) { Engine = engine; Command = command; }
        public IEngine Engine { get; }
        public IBootstrapperCommand Command { get; }
    }

    public class DestroyEventArgs : HResultEventArgs { }

    /// <summary>
    /// Burn's own begin events, detect begin among them, derive from a cancellable base with a
    /// settable Cancel; none of this stub's arguments has a Cancel member.
    /// </summary>
    public class DetectBeginEventArgs : HResultEventArgs
    {
        public DetectBeginEventArgs(bool installed, int packageCount) { Installed = installed; PackageCount = packageCount; }
        public bool Installed { get; }
        public int PackageCount { get; }
    }

    public class DetectCompleteEventArgs : HResultEventArgs
    {
        public DetectCompleteEventArgs(int status) { Status = status; }
        public int Status { get; }
    }

    public class DetectRelatedBundleEventArgs : HResultEventArgs
    {
        public DetectRelatedBundleEventArgs(string productCode, RelationType relationType, string version)
        { ProductCode = productCode; RelationType = relationType; Version = version; }
        public string ProductCode { get; }
        public RelationType RelationType { get; }
        public string Version { get; }
    }

    public class DetectUpdateBeginEventArgs : HResultEventArgs
    {
        public DetectUpdateBeginEventArgs(string updateLocation) { UpdateLocation = updateLocation; }
        public string UpdateLocation { get; }
        public bool Skip { get; set; }
    }

    public class DetectUpdateEventArgs : HResultEventArgs
    {
        public DetectUpdateEventArgs(string updateLocation, long size, UpdateHashType hashAlgorithm, string hash, string version)
        { UpdateLocation = updateLocation; Size = size; HashAlgorithm = hashAlgorithm; Hash = hash; Version = version; }
        public string UpdateLocation { get; }
        public long Size { get; }
        public UpdateHashType HashAlgorithm { get; }
        public string Hash { get; }
        public string Version { get; }
    }

    public class DetectUpdateCompleteEventArgs : HResultEventArgs
    {
        public DetectUpdateCompleteEventArgs(int status) { Status = status; }
        public int Status { get; }
    }

    public class DetectPackageCompleteEventArgs : HResultEventArgs
    {
        public DetectPackageCompleteEventArgs(string packageId, int status, PackageState state) { PackageId = packageId; Status = status; State = state; }
        public string PackageId { get; }
        public int Status { get; }
        public PackageState State { get; }
    }

    public class PlanRelatedBundleEventArgs : HResultEventArgs
    {
        public PlanRelatedBundleEventArgs(string bundleId, RequestState recommendedState) { BundleId = bundleId; State = recommendedState; }
        public string BundleId { get; }
        public RequestState State { get; set; }
    }

    public class PlanPackageBeginEventArgs : HResultEventArgs
    {
        public PlanPackageBeginEventArgs(string packageId, PackageState currentState, RequestState recommendedState)
        { PackageId = packageId; CurrentState = currentState; State = recommendedState; }
        public string PackageId { get; }
        public PackageState CurrentState { get; }
        public RequestState State { get; set; }
    }

    public class PlanMsiFeatureEventArgs : HResultEventArgs
    {
        public PlanMsiFeatureEventArgs(string packageId, string featureId, FeatureState recommendedState)
        { PackageId = packageId; FeatureId = featureId; State = recommendedState; }
        public string PackageId { get; }
        public string FeatureId { get; }
        public FeatureState State { get; set; }
    }

    public class PlanCompleteEventArgs : HResultEventArgs
    {
        public PlanCompleteEventArgs(int status) { Status = status; }
        public int Status { get; }
    }

    public class ApplyBeginEventArgs : HResultEventArgs
    {
        public ApplyBeginEventArgs(int phaseCount) { PhaseCount = phaseCount; }
        public int PhaseCount { get; }
    }

    public class ApplyCompleteEventArgs : HResultEventArgs
    {
        public ApplyCompleteEventArgs(int status, ApplyRestart restart) { Status = status; Restart = restart; }
        public int Status { get; }
        public ApplyRestart Restart { get; }
    }

    public class ExecutePackageBeginEventArgs : HResultEventArgs
    {
        public ExecutePackageBeginEventArgs(string packageId, RequestState action) { PackageId = packageId; Action = action; }
        public string PackageId { get; }
        public RequestState Action { get; }
    }

    public class ProgressEventArgs : HResultEventArgs
    {
        public ProgressEventArgs(string packageId, int progressPercentage, int overallPercentage)
        { PackageId = packageId; ProgressPercentage = progressPercentage; OverallPercentage = overallPercentage; }
        public string PackageId { get; }
        public int ProgressPercentage { get; }
        public int OverallPercentage { get; }
    }

    public class ErrorEventArgs : HResultEventArgs
    {
        public ErrorEventArgs(ErrorType errorType, string packageId, int errorCode, string errorMessage, int uiHint)
        { ErrorType = errorType; PackageId = packageId; ErrorCode = errorCode; ErrorMessage = errorMessage; UIHint = uiHint; }
        public ErrorType ErrorType { get; }
        public string PackageId { get; }
        public int ErrorCode { get; }
        public string ErrorMessage { get; }
        public int UIHint { get; }
        public Result Result { get; set; }
    }

    public class ShutdownEventArgs : HResultEventArgs
    {
        public BOOTSTRAPPER_SHUTDOWN_ACTION Action { get; set; }
    }
}
