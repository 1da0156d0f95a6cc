namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Sets the form in which the Oracle data source is written: short host/service text or a full
    /// descriptor.
    /// </summary>
    public enum OracleDataSourceAttribute
    {
        /// <summary>
        /// Host[:Port]/ServiceName
        /// </summary>
        EasyConnect,

        /// <summary>
        /// (DESCRIPTION =
        ///(ADDRESS = (PROTOCOL = TCP)(HOST = MyHostString)(PORT = 1521))
        ///(CONNECT_DATA = (SERVICE_NAME = MyOracleSN))
        ///)
        /// </summary>
        ConnectDescriptor
    }
}
