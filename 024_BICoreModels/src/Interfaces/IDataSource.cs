namespace BICoreModels.Interfaces
{
    using System.ComponentModel.DataAnnotations;
    using System;
    using System.Text.Json.Serialization;
    using Newtonsoft.Json;
    /// <summary>
    /// Connection settings for one data source. Members marked with product names in trailing
    /// comments are read only by those connector types.
    /// </summary>
    public interface IDataSource : IEntity, ICloneable
    {
        public AuthenticationStrategyType AuthenticationStrategy { get; set; }

        public string DatabaseSchemaName { get; set; }

        public string DatabaseName { get; set; }

        public DataSourceType DataSourceType { get; set; }

        public string Server { get; set; }

        public bool ContainsSchemaList();

        public string SummaryDetails();

        public Guid? EnvironmentID { get; set; }

        public string TemplateSchema { get; set; }

        public string Port { get; set; }

        public bool Pooling { get; set; }

        /// <summary>
        /// Decrement and increment step sizes used when the connection pool shrinks or grows,
        /// bounded by MinPoolSize and MaxPoolSize.
        /// </summary>
        public int DecrPoolSize { get; set; }

        public int IncrPoolSize { get; set; }

        public int MaxPoolSize { get; set; }

        public int MinPoolSize { get; set; }

        /// <summary>
        /// Spelling of the member name is part of the contract; renaming it breaks every
        /// implementer and serialized payload.
        /// </summary>
        public bool IsDatatWareHouse { get; set; }

        /// <summary>
        /// Set to true if the datasource is the datasource that will be used
        /// for Relationships and DataMining objects
        /// </summary>
        public bool IsCentralPoint { get; set; }

        public string DataWareHouseSchema { get; set; }

        public string CustomObjectSchema { get; set; }

        /// <summary>
        /// True if using NoLock select hints on this datasource
        /// </summary>
        public bool IsNoLock { get; set; }

        public bool IsForceTranslate { get; set; }

        public bool UseMarsOnCubeLoading { get; set; }

        public bool UseColumnStore { get; set; }

        /// <summary>
        /// Appended to the generated connection string, so values here can override settings built
        /// from the other members.
        /// </summary>
        public string ExtraConnectionStringParams { get; set; }

        /// <summary>
        /// Delimiter used to quote identifiers when SQL is built for this source.
        /// </summary>
        public FieldDelimiter FieldDelimiter { get; set; }

        public string Url { get; set; }//Salesforce, Moma

        public string LogFile { get; set; }//Salesforce, Moma

        public int PageSize { get; set; }//Moma

        public int Timeout { get; set; }//Moma

        public string Company { get; set; }//Dynamics, Moma

        public string Schema { get; set; }//Dynamics, Moma

        public string EndpointName{ get; set; }// Moma
        public string EndpointVersion{ get; set; }// Moma

        public string ClientId { get; set; }// Moma

        public string LocationsId { get; set; }// Moma
    }
}
