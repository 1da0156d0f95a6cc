/*
 * Creates services and data-access objects at run time through reflection, so callers name only an
 * interface or class and never reference the implementing assemblies. GetService<T> and
 * CreateController<T> each map the requested type's full name to an assembly name, an
 * implementation type name and a set of constructor arguments. They then pass these to
 * CreateInstance, which builds the object with Activator and unwraps it. A requested type with no
 * matching case yields default(T) instead of an error. Any load or construction failure is logged
 * through the service manager's logger factory when a service manager is given, and is then
 * rethrown to the caller.
 */
using BICoreModels;
using Dratalia.Interfaces;
using Dratalia.Services;
using Microsoft.Extensions.Logging;
using System;

namespace Dratalia.Services.ServiceFactory
{
    /// <summary>
    /// Has only static methods and no fields, so it keeps no state between calls and every result
    /// depends only on the switch tables and the arguments passed in.
    /// </summary>
    public class Factory
    {
        #region Service

        /// <summary>
        /// Returns a new instance on every call and caches nothing, so two calls for the same T
        /// give two separate objects. obj is an extra input used by only two cases: the login token
        /// string for SmartCacheService and the DataSourceType for IScriptManager. Every other case
        /// ignores it.
        /// </summary>
        public static T GetService<T>(IServiceManager serviceManager, object obj)
        {
            T service = default(T);
            string assemblyName = string.Empty;
            string typeName = string.Empty;
            object[] args = Array.Empty<object>();

            // For these non-generic, non-nested types, ToString gives the namespace-qualified
            // name, so each case string must match it exactly; renaming an interface or moving it
            // to another namespace makes the request fall through to default(T) silently.
            switch (typeof(T).ToString())
            {
                // Here T is the concrete class rather than an interface, and a class of that same
                // name is loaded from the Dratalia.DrataliaService assembly with the service
                // manager as its only constructor argument.
                case "Dratalia.Services.DrataliaService":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DrataliaService";
                    typeName = "Dratalia.Services.DrataliaService";
                    break;
                case "Dratalia.Services.UnsecuredDrataliaService":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DrataliaService";
                    typeName = "Dratalia.Services.UnsecuredDrataliaService";
                    break;
                case "BIQueryExecutor.SmartCacheService":
                    // A null obj also fails this is-check, so it raises the same
                    // ArgumentException; a valid token becomes the second constructor argument,
                    // after the service manager.
                    if (!(obj is string))
                    {
                        throw new ArgumentException("SmartCacheService requires login token as parameter", "obj");
                    }

                    args = new object[] { serviceManager, obj };
                    assemblyName = "BIQueryExecutor";
                    typeName = "BIQueryExecutor.SmartCacheService";
                    break;

                case "Dratalia.Interfaces.IServiceInstance":
                    // new[] { serviceManager } infers an IServiceManager[], which array covariance
                    // lets stand as the object[] args, so the constructor still receives the
                    // service manager as its single argument.
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.ServiceInstance";
                    typeName = "Dratalia.Services.ServiceInstance";
                    break;

                case "Dratalia.Interfaces.ISessionServiceInstance":
                    // An empty args array makes Activator look for a parameterless constructor, as
                    // in the IResourceManager and ILocalDirectoriesManager cases; the service
                    // manager still reaches CreateInstance, but only for error logging.
                    args = Array.Empty<object>();
                    assemblyName = "Dratalia.ServiceInstance";
                    typeName = "Dratalia.Services.SessionServiceInstance";
                    break;

                case "Dratalia.Interfaces.IResourceManager":
                    args = Array.Empty<object>();
                    assemblyName = "Dratalia.ResourceManager";
                    typeName = "Dratalia.Services.ResourceManager";
                    break;

                // CentralPointSettingsManager here and UserSettingsManager below are two classes
                // in the same Dratalia.SettingsManager assembly, so a failure to load that
                // assembly breaks both interfaces.
                case "Dratalia.Interfaces.ICentralPointSettingsManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.SettingsManager";
                    typeName = "Dratalia.Services.CentralPointSettingsManager";
                    break;

                case "Dratalia.Interfaces.IContextManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.ContextManager";
                    typeName = "Dratalia.Services.ContextManager";
                    break;

                // ILinqHelpers, IXmlHelpers, IEnumHelpers, ILibraryFunctionHelpers and
                // IConversionHelpers each load a different class from the one
                // Dratalia.HelpersManager assembly.
                case "Dratalia.Interfaces.ILinqHelpers":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.HelpersManager";
                    typeName = "Dratalia.Services.LinqHelpers";
                    break;

                case "Dratalia.Interfaces.IEmailManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.EmailManager";
                    typeName = "Dratalia.Services.EmailManager";
                    break;

                case "Dratalia.Interfaces.IXmlHelpers":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.HelpersManager";
                    typeName = "Dratalia.Services.XmlHelpers";
                    break;

                case "Dratalia.Interfaces.IEnumHelpers":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.HelpersManager";
                    typeName = "Dratalia.Services.EnumHelpers";
                    break;

                case "Dratalia.Interfaces.ILibraryFunctionHelpers":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.HelpersManager";
                    typeName = "Dratalia.Services.LibraryFunctionHelpers";
                    break;

                case "Dratalia.Interfaces.IConversionHelpers":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.HelpersManager";
                    typeName = "Dratalia.Services.ConversionHelpers";
                    break;

                case "Dratalia.Interfaces.ILocalDirectoriesManager":
                    args = Array.Empty<object>();
                    assemblyName = "Dratalia.LocalDirectoriesManager";
                    typeName = "Dratalia.Services.LocalDirectoriesManager";
                    break;

                case "Dratalia.Interfaces.IResourceDocumentManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.ResourceDocumentManager";
                    typeName = "Dratalia.Services.ResourceDocumentManager";
                    break;

                case "Dratalia.Interfaces.IVariableManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.VariableManager";
                    typeName = "Dratalia.Services.VariableManager";
                    break;

                case "Dratalia.Interfaces.IScriptManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.ScriptsManager";
                    // obj chooses which class to build: SQLSERVER gives SqlDatabaseCreation and
                    // ISERIES gives Db2DatabaseCreation, both from Dratalia.ScriptsManager. A
                    // boxed value of any other type fails at this cast before any case runs.
                    switch ((DataSourceType)obj)
                    {
                        case DataSourceType.SQLSERVER:
                            typeName = "Dratalia.Services.SqlDatabaseCreation";
                            break;

                        case DataSourceType.ISERIES:
                            typeName = "Dratalia.Services.Db2DatabaseCreation";
                            break;

                        case DataSourceType.ORACLE:
                            break;

                        // Unlisted values throw a plain Exception, unlike an unknown T, which
                        // returns default(T) without error.
                        default:
                            throw new Exception("ScriptsManager(DatabaseCreation) requires DataSourceType.");
                    }

                    break;

                case "Dratalia.Interfaces.IUserSettingsManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.SettingsManager";
                    typeName = "Dratalia.Services.UserSettingsManager";
                    break;

                case "Dratalia.Interfaces.IThreadManager":
                    args = new[] { serviceManager };
                    assemblyName = "Dratalia.ThreadManager";
                    typeName = "Dratalia.Services.ThreadManager";
                    break;
            }

            // Both names are set only when a case matched, so an unknown T skips creation and
            // returns default(T), which is null for interface and class types.
            if (!string.IsNullOrEmpty(assemblyName) && !string.IsNullOrEmpty(typeName))
            {
                // CreateInstance either returns the object or rethrows after logging, so
                // assembly-load and constructor failures reach the caller of GetService.
                object svc = CreateInstance(assemblyName, typeName, serviceManager, args);
                if (svc != null)
                {
                    // Throws InvalidCastException if the loaded class does not implement or derive
                    // from T, for example when a case names an implementation that does not match
                    // its interface.
                    service = (T)svc;
                }
            }

            return service;
        }

        #endregion

        #region Controller

        /// <summary>
        /// Uses the same lookup-then-create steps as GetService, but for the data-access types, and
        /// takes no extra input; every matched case passes the service manager as the only
        /// constructor argument. The IServiceInstance case repeats the one in GetService, so both
        /// must be changed together or the two entry points will build different classes.
        /// </summary>
        public static T CreateController<T>(IServiceManager serviceManager)
        {
            T controller = default(T);
            string assemblyName = string.Empty;
            string typeName = string.Empty;
            object[] args = new object[0];

            // The key is the same namespace-qualified name as in GetService, so every interface
            // listed here must keep its exact name and namespace for its case to match.
            switch (typeof(T).ToString())
            {
                case "Dratalia.Interfaces.IServiceInstance":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.ServiceInstance";
                    typeName = "Dratalia.Services.ServiceInstance";
                    break;

                // All DAL types load from the single Dratalia.DAL assembly, so a missing or
                // failing copy of that assembly breaks every case below.
                case "Dratalia.Interfaces.ICentralPointDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CentralPointDAL";
                    break;
                case "Dratalia.Interfaces.ICommandCenterItemDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CommandCenterItemDAL";
                    break;
                // These two interfaces share one case, so a request for either builds a new
                // EnvironmentDAL; that class must implement both, or the cast after creation fails
                // for the one it lacks.
                case "Dratalia.Interfaces.IEnvironmentDAL":
                case "Dratalia.Interfaces.IDataSourceDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.EnvironmentDAL";
                    break;
                case "Dratalia.Interfaces.IProcessDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ProcessDAL";
                    break;
                case "Dratalia.Interfaces.IProcessViewDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ProcessViewDAL";
                    break;
                case "Dratalia.Interfaces.IRequestDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.RequestDAL";
                    break;
                case "Dratalia.Interfaces.IAdomdDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.AdomdDAL";
                    break;
                case "Dratalia.Interfaces.IDrataliaViewDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DrataliaViewDAL";
                    break;
                case "Dratalia.Interfaces.IEnvironmentVariableDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.EnvironmentVariableDAL";
                    break;
                case "Dratalia.Interfaces.IGlobalVariableDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.GlobalVariableDAL";
                    break;
                case "Dratalia.Interfaces.ICommandCenterDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CommandCenterDAL";
                    break;
                case "Dratalia.Interfaces.IProcessVariableDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ProcessVariableDAL";
                    break;
                case "Dratalia.Interfaces.ISecurityLevelDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.SecurityLevelDAL";
                    break;
                case "Dratalia.Interfaces.IProcessRestrictionDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ProcessRestrictionDAL";
                    break;
                case "Dratalia.Interfaces.ILicenseDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.LicenseDAL";
                    break;
                case "Dratalia.Interfaces.ICatalogDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CatalogDAL";
                    break;
                case "Dratalia.Interfaces.IScriptDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ScriptDAL";
                    break;
                case "Dratalia.Interfaces.IResourceDocumentAuditDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ResourceDocumentAuditDAL";
                    break;
                case "Dratalia.Interfaces.IDatabaseTableDictionnaryDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DatabaseTableDictionnaryDAL";
                    break;
                case "Dratalia.Interfaces.IDatabaseFieldDictionnaryDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DatabaseFieldDictionnaryDAL";
                    break;
                case "Dratalia.Interfaces.IDistributionDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DistributionDAL";
                    break;
                case "Dratalia.Interfaces.IMultilangResourceDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.MultilangResourceDAL";
                    break;
                case "Dratalia.Interfaces.IInfoPageDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.InfoPageDAL";
                    break;
                case "Dratalia.Interfaces.IJScriptDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.JScriptDAL";
                    break;
                case "Dratalia.Interfaces.IOlapDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.OlapDAL";
                    break;
                case "Dratalia.Interfaces.IGlobalParameterDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.GlobalParameterDAL";
                    break;
                case "Dratalia.Interfaces.ISuggestedLinkDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.SuggestedLinkDAL";
                    break;
                case "Dratalia.Interfaces.ICaltetixGlobalScriptDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CaltetixGlobalScriptDAL";
                    break;
                case "Dratalia.Interfaces.IImportExportDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ImportExportDAL";
                    break;
                case "Dratalia.Interfaces.IAppLinkDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.AppLinkDAL";
                    break;
                case "Dratalia.Interfaces.IMappingLanguageDictionaryDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.MappingLanguageDictionaryDAL";
                    break;
                case "Dratalia.Interfaces.IInstallationTemplateDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.InstallationTemplateDAL";
                    break;
                case "Dratalia.Interfaces.ICentralPointFeaturesDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CentralPointFeaturesDAL";
                    break;
                case "Dratalia.Interfaces.ICustomExportInstallationTemplateDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CustomExportInstallationTemplateDAL";
                    break;
                case "Dratalia.Interfaces.IDashBoardDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DashBoardDAL";
                    break;
                case "Dratalia.Interfaces.ICentralPoint_ID_to_GUID_MappingDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.CentralPoint_ID_to_GUID_MappingDAL";
                    break;
                case "Dratalia.Interfaces.IGlobalSelectionPageDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.GlobalSelectionPageDAL";
                    break;
                case "Dratalia.Interfaces.IOlapManagerDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.OlapManagerDAL";
                    break;
                case "Dratalia.Interfaces.IUpdateFeatureDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.UpdateFeatureDAL";
                    break;
                case "Dratalia.Interfaces.IReportViewDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.ReportViewDAL";
                    break;
                case "Dratalia.Interfaces.IDashboardTileDAL":
                    args = new object[] { serviceManager };
                    assemblyName = "Dratalia.DAL";
                    typeName = "Dratalia.DAL.DashboardTileDAL";
                    break;
            }

            // An unknown T returns default(T) without loading any assembly.
            if (!string.IsNullOrEmpty(assemblyName) && !string.IsNullOrEmpty(typeName))
            {
                // Nothing is cached here either, so each call loads the type again through
                // Activator and constructs a fresh data-access object.
                object obj = CreateInstance(assemblyName, typeName, serviceManager, args);
                if (obj != null)
                {
                    // As in GetService, the cast throws InvalidCastException when the class named
                    // in the case does not implement T.
                    controller = (T)obj;
                }
            }

            return controller;
        }

        #endregion

        /// <summary>
        /// Loads the named assembly and creates typeName from it, choosing the constructor whose
        /// parameters fit args; ignoreCase is false, so typeName must match the type's name
        /// exactly, including case. Activator returns an ObjectHandle, and Unwrap returns the
        /// created object itself. Because the method is public, it can also be called directly with
        /// any assembly and type name, bypassing both switch tables.
        /// </summary>
        public static object CreateInstance(string assemblyName, string typeName, IServiceManager serviceManager,
            params object[] args)
        {
            try
            {
                return Activator.CreateInstance(assemblyName, typeName, false, 
                    System.Reflection.BindingFlags.Default, null, args, null, null).Unwrap();
            }
            catch (Exception ex)
            {
                // With a null service manager the failure is not logged but is still rethrown.
                if (serviceManager != null)
                {
                    // A logger is created on each failure from the service manager's logger
                    // factory and is categorized under Factory.
                    ILoggerFactory loggerFactory = serviceManager.GetService<ILoggerFactory>();
                    ILogger logger = loggerFactory.CreateLogger<Factory>();
                    logger.LogError(ex, ex.Message);
                }

                // throw; rethrows the original exception with its stack trace intact; an exception
                // raised inside the constructor reaches here wrapped by Activator in a
                // TargetInvocationException, with the real error as its inner exception.
                throw;
            }
        }
    }
}
