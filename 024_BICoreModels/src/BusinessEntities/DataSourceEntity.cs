/*
 * Holds the connection settings for one data source. It covers server, database and schemas,
 * connection pool sizes, warehouse and custom-object schemas, flags used when loading data, and
 * web endpoint details such as Url, Schema, Company and ClientId. Besides plain state, it can say
 * whether the schema setting lists several schemas and can build a lower-case summary key. It also
 * has two copy methods, one that clones the attached profile and one that drops it.
 */
using System;
using System.ComponentModel.DataAnnotations;
using BICoreModels.Enums;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Also implements IDataSource; EntityBase supplies at least Description and the Clone being
    /// overridden.
    /// </summary>
    public class DataSourceEntity : EntityBase, IDataSource
    {
        public string EnvDescription { get; set; }

        public IProfile Profile { get; set; }
        public Guid? EnvironmentID { get; set; }
        public AuthenticationStrategyType AuthenticationStrategy { get; set; }
        public string DatabaseSchemaName { get; set; }
        public string DatabaseName { get; set; }

        public DataSourceType DataSourceType { get; set; }
        public string Server { get; set; }
        /// <summary>
        /// The pool defaults start pooling on, with 1 to 100 connections, shrinking by 1 and
        /// growing by 5.
        /// </summary>
        public bool Pooling { get; set; } = true;
        public int DecrPoolSize { get; set; } = 1;
        public int IncrPoolSize { get; set; } = 5;
        public int MaxPoolSize { get; set; } = 100;
        public int MinPoolSize { get; set; } = 1;
        /// <summary>
        /// These start as empty strings, while TemplateSchema and the other strings start as null,
        /// so null checks differ by field.
        /// </summary>
        public string DataWareHouseSchema { get; set; } = string.Empty;
        public string TemplateSchema { get; set; }
        public string CustomObjectSchema { get; set; } = string.Empty;
        public string ExtraConnectionStringParams { get; set; } = string.Empty;
        /// <summary>
        /// Gives true only when the schema name is non-empty and contains a comma, for example
        /// "dbo,sales" gives true, while "dbo", "" and null give false.
        /// </summary>
        public bool ContainsSchemaList()
        {
            bool return_value = false;
            if (!string.IsNullOrEmpty(DatabaseSchemaName))
                return_value = DatabaseSchemaName.Contains(",");
            return return_value;
        }
        /// <summary>
        /// Joins server, database and schema in lower case with underscores, for example "SRV1",
        /// "Sales", "dbo" gives "srv1_sales_dbo". A null in any of the three throws
        /// NullReferenceException.
        /// </summary>
        public string SummaryDetails()
        {
            return Server.ToLower() + "_" + DatabaseName.ToLower() + "_" + DatabaseSchemaName.ToLower();
        }

        public string Port { get; set; }
        public bool IsDatatWareHouse { get; set; }

        public bool IsCentralPoint { get; set; }
        public bool IsNoLock { get; set; }
        public bool IsForceTranslate { get; set; }
        public bool UseMarsOnCubeLoading { get; set; }
        public bool UseColumnStore { get; set; }
        public FieldDelimiter FieldDelimiter { get; set; }
        public string Url { get; set; }
        public string LogFile { get; set; }
        public int PageSize { get; set; }
        public int Timeout { get; set; }
        public string Company { get; set; } = string.Empty;

        /// <summary>
        /// Defaults to "OData"; the endpoint settings below start as empty strings.
        /// </summary>
        public string Schema { get; set; } = "OData";
        public string EndpointName { get; set; } = string.Empty;
        public string EndpointVersion { get; set; } = string.Empty;
        public string ClientId { get; set; } = string.Empty;
        public string LocationsId { get; set; } = string.Empty;
        /// <summary>
        /// Builds a new instance from the listed properties, and clones Profile through its own
        /// Clone, so the copy does not share the profile object. If that clone is not an IProfile,
        /// the as-cast leaves Profile null. EnvDescription, TemplateSchema, IsDatatWareHouse and
        /// IsCentralPoint are not in the list and keep their defaults in the copy.
        /// </summary>
        public override object Clone()
        {
            return new DataSourceEntity
            {
                Description = this.Description,
                EnvironmentID = this.EnvironmentID,
                Server = this.Server,
                DataSourceType = this.DataSourceType,
                DatabaseName = this.DatabaseName,
                DatabaseSchemaName=this.DatabaseSchemaName,
                AuthenticationStrategy = this.AuthenticationStrategy,             
                Port = this.Port,
                Pooling = this.Pooling,
                DecrPoolSize = this.DecrPoolSize,
                IncrPoolSize = this.IncrPoolSize,
                MaxPoolSize = this.MaxPoolSize,
                MinPoolSize = this.MinPoolSize,
                DataWareHouseSchema = this.DataWareHouseSchema,
                CustomObjectSchema = this.CustomObjectSchema,
                Profile = this.Profile?.Clone() as  IProfile,
                IsNoLock = this.IsNoLock,
                IsForceTranslate=this.IsForceTranslate,
                UseMarsOnCubeLoading=this.UseMarsOnCubeLoading,
                UseColumnStore=this.UseColumnStore,
                FieldDelimiter = this.FieldDelimiter,
                Url=this.Url,
                LogFile=this.LogFile,
                PageSize=this.PageSize,
                Timeout=this.Timeout,
                Schema=this.Schema,
                Company=this.Company,
                EndpointName = this.EndpointName,
                EndpointVersion = this.EndpointVersion,
                ClientId = this.ClientId,
                LocationsId = this.LocationsId
            };
        }

        /// <summary>
        /// Copies the same property list as Clone but sets Profile to null. A property added to one
        /// method has to be added to the other too, or the two copies drift apart.
        /// </summary>
        public DataSourceEntity ToDataSourceEntityWithoutProfile()
        {
            return new DataSourceEntity
            {
                Description = this.Description,
                EnvironmentID = this.EnvironmentID,
                Server = this.Server,
                DataSourceType = this.DataSourceType,
                DatabaseName = this.DatabaseName,
                DatabaseSchemaName = this.DatabaseSchemaName,
                AuthenticationStrategy = this.AuthenticationStrategy,
                Port = this.Port,
                Pooling = this.Pooling,
                DecrPoolSize = this.DecrPoolSize,
                IncrPoolSize = this.IncrPoolSize,
                MaxPoolSize = this.MaxPoolSize,
                MinPoolSize = this.MinPoolSize,
                DataWareHouseSchema = this.DataWareHouseSchema,
                CustomObjectSchema = this.CustomObjectSchema,
                Profile = null,
                IsNoLock = this.IsNoLock,
                IsForceTranslate = this.IsForceTranslate,
                UseMarsOnCubeLoading = this.UseMarsOnCubeLoading,
                UseColumnStore = this.UseColumnStore,
                FieldDelimiter = this.FieldDelimiter,
                Url = this.Url,
                LogFile = this.LogFile,
                PageSize = this.PageSize,
                Timeout = this.Timeout,
                Schema = this.Schema,
                Company = this.Company,
                EndpointName = this.EndpointName,
                EndpointVersion = this.EndpointVersion,
                ClientId = this.ClientId,
                LocationsId = this.LocationsId
            };
        }
    }


}
