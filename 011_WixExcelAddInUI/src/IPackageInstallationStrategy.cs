/*
 * Per-package planning hooks: feature and package request states, extra detection, and turning a
 * package id and brand into a name.
 */
using System;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI
{
    public interface IPackageInstallationStrategy
    {
        FeatureState? PlanMsiFeature(string packageId, string featureId);

        RequestState? PlanPackage(LaunchAction launchAction, string packageId);

        void DetectAdditionalInformation();

        String GetPackageNameFromId(string packageId, string brand);

    }
}
