/*
 * Answers planning questions from the configured package list. Every MSI feature is planned Local.
 * Listed packages are requested Present for install or update, and Absent on uninstall when
 * removable. Unknown ids and packages flagged UseBurnRequestState get null, and every member is
 * virtual so a subclass can change these rules.
 */
using System;
using System.ComponentModel.Composition;
using System.Collections.Generic;
using System.Linq;
using WixToolset.BootstrapperApplicationApi;

namespace Wix.ExcelAddIn.UI;

[Export(typeof(IPackageInstallationStrategy))]
[PartCreationPolicy(CreationPolicy.Shared)]
public class PackageInstallationStrategy : IPackageInstallationStrategy
{
    public PackageInstallationStrategy() =>
        PackageList = PackageConfiguration.PackageList;

    public IList<Package> PackageList { get; }

    public virtual FeatureState? PlanMsiFeature(string packageId, string featureId) =>
        FeatureState.Local;

    public virtual RequestState? PlanPackage(LaunchAction launchAction, string packageId)
    {
        Package package = PackageList.FirstOrDefault(x => x.PackageId == packageId);
        if (package == null || package.UseBurnRequestState)
        {
            // A null result covers both an unknown package id and a package that opts into Burn's
            // own request state.
            return null;
        }

        return launchAction switch
        {
            LaunchAction.Install => RequestState.Present,
            LaunchAction.UpdateReplace => RequestState.Present,
            LaunchAction.Uninstall => package.IsRemovable ? RequestState.Absent : RequestState.None,
            _ => throw new ArgumentOutOfRangeException()
        };
    }

    public virtual void DetectAdditionalInformation()
    {
    }

    /// <summary>
    /// Returns the listed display name for a known id; for an unknown id it returns the brand
    /// argument, which is an empty string unless one is passed.
    /// </summary>
    public virtual string GetPackageNameFromId(string packageId, string brand = "")
    {
        Package package = PackageList.FirstOrDefault(x => x.PackageId == packageId);
        if (package != null)
        {
            return package.DisplayName;
        }

        return brand;
    }
}
