namespace Dratalia.DBProviders.Abstractions
{
    /// <summary>
    /// Decides what happens once the pool reaches its size limit: refuse the connection, or create
    /// a temporary one.
    /// </summary>
    public enum DotNetPervasiveMaxPoolSizeBehavior
    {
        /// <summary>
        /// Pool size will not go over pool size specified - returns null connection
        /// </summary>
        HardCap,

        /// <summary>
        /// If a connection is requested past null, a temporary connection will be created and destroyed after it is used
        /// </summary>
        SoftCap
    }
}
