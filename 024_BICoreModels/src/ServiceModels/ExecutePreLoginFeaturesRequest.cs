using BICoreModels.Interfaces;
using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Request for executing all pre login features in the backend.
    /// </summary>
    public class ExecutePreLoginFeaturesRequest
    {
        /// <summary>
        /// Overloaded constructor for <see cref="ExecutePreLoginFeaturesRequest"/>.
        /// </summary>
        /// <param name="signalRClientProvider">Provider for the client connection.</param>
        /// <param name="serviceProvider">Provider for active services.</param>
        public ExecutePreLoginFeaturesRequest(ISignalRClientProvider signalRClientProvider, IServiceProvider serviceProvider)
        {
            // The providers are stored as passed and are only readable afterwards. Nothing here
            // checks for null.
            SignalRClientProvider = signalRClientProvider;
            ServiceProvider = serviceProvider;
        }

        /// <summary>
        /// Provider for the client connection.
        /// </summary>
        public ISignalRClientProvider SignalRClientProvider { get; }

        /// <summary>
        /// Provider for active services.
        /// </summary>
        public IServiceProvider ServiceProvider { get; }
    }
}
