/*
 * Supplies the table that turns raw installer progress and custom action message texts into
 * localised strings for the wizard. The class only fills MessageMapping; the inherited handler
 * type and the IBoostrapperMessageHandler export carry the rest. The Shared policy gives every
 * importer the same instance, so the table is built once per container.
 */
using System.Collections.Generic;
using System.ComponentModel.Composition;
using Wix.Common.UI;

namespace Wix.ExcelAddIn.UI
{
    /// <summary>
    /// Exported under the interface rather than the concrete type, so importers that ask for
    /// IBoostrapperMessageHandler receive this handler and its table.
    /// </summary>
    [Export(typeof(IBoostrapperMessageHandler))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class BoostrapperMessageHandler : BaseBoostrapperMessageHandler
    {
        /// <summary>
        /// Getter-only, so it can be set only in the constructor. Keys are exact message texts,
        /// such as an action name followed by a period and its description. Values are read from
        /// Localisation once, when the dictionary is built, so the stored strings do not change
        /// afterwards.
        /// </summary>
        protected override Dictionary<string, string> MessageMapping { get; }

        public BoostrapperMessageHandler()
        {
            // The collection initializer calls Add for each pair, so a repeated key throws
            // ArgumentException when the handler is created. Repeated values are allowed:
            // CostInitialize, FileCost and CostFinalize all map to ProgressPage_ComputeSpace.
            MessageMapping = new Dictionary<string, string>
            {
                { "CustomAction.RemoveCustomRegistry", Localisation.CustomAction_RemoveCustomRegistry },
                { "CustomAction.AttachXLA", Localisation.CustomAction_AttachXLA },
                { "CustomAction.DetachXLA", Localisation.CustomAction_DetachXLA },
                { "CustomAction.ConfigFilesUpdater", Localisation.CustomAction_UpdateConfigFiles },
                { "FindRelatedProducts. Searching for related applications", Localisation.ProgressPage_SearchRelatedApp },
                { "AppSearch. Searching for installed applications", Localisation.ProgressPage_SearchInstalledApp },
                { "LaunchConditions. Evaluating launch conditions", Localisation.ProgressPage_EvalLaunchCondition },
                { "ValidateProductID", Localisation.ProgressPage_ValidateProductID },
                { "CostInitialize. Computing space requirements", Localisation.ProgressPage_ComputeSpace },
                { "FileCost. Computing space requirements", Localisation.ProgressPage_ComputeSpace },
                { "CostFinalize. Computing space requirements", Localisation.ProgressPage_ComputeSpace },
                { "MigrateFeatureStates. Migrating feature states from related applications", Localisation.ProgressPage_MigratingFeatures },
                { "InstallValidate. Validating install", Localisation.ProgressPage_ValidatingInstall },
                { "RemoveExistingProducts. Removing applications", Localisation.ProgressPage_RemoveExistingProducts },
                { "InstallInitialize", Localisation.ProgressPage_InstallInitialize },
                { "ProcessComponents. Updating component registration", Localisation.ProgressPage_UpdatingComponent },
                { "GenerateScript. Generating script operations for action", Localisation.ProgressPage_GenerateScript },
                { "UnpublishFeatures. Unpublishing Product Features", Localisation.ProgressPage_UnpublishFeatures },
                { "DeleteServices. Deleting services", Localisation.ProgressPage_DeleteServices },
                { "RemoveRegistryValues. Removing system registry values", Localisation.ProgressPage_RemoveRegistryValues },
                { "RemoveFiles. Removing files", Localisation.ProgressPage_RemoveFiles },
                { "InstallFiles. Copying new files", Localisation.ProgressPage_InstallFiles },
                { "WriteRegistryValues. Writing system registry values", Localisation.ProgressPage_WriteRegistryValues },
                { "InstallServices. Installing new services", Localisation.ProgressPage_InstallServices },
                { "RegisterUser. Registering user", Localisation.ProgressPage_RegisterUser },
                { "RegisterProduct. Registering product", Localisation.ProgressPage_RegisterProduct },
                { "PublishFeatures. Publishing Product Features", Localisation.ProgressPage_PublishFeatures },
                { "PublishProduct. Publishing product information", Localisation.ProgressPage_PublishProduct },
                { "RollbackCleanup. Removing backup files", Localisation.ProgressPage_RollbackCleanup },
                { "Rollback. Rolling back action:", Localisation.ProgressPage_RollBackAction }
            };
        }
    }
}
