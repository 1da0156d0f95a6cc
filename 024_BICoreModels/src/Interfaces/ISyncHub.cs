/*
 * Lists the calls a hub can push to a client: process and prompt updates by id and version,
 * upgrade progress, the connection id, a forced disconnect, registry completion, copilot steps and
 * streamed chat content. Only the two iframe calls return a Task.
 */
using System;
using System.Threading.Tasks;

namespace BICoreModels.Interfaces
{
    public interface ISyncHub
    {
        void UpdateProcess(string processId, string version);
        void UpdatePrompt(string processId, string version);
        void CentralPointUpgradeProgress(string message);
        void GetConnectionId(string connectionId);
        void ForceDisconnect();
        void CompleteRegistry(Guid? environmentId, string dataSourceId);
        void AddCopilotStep(string contendId, string content);
        void StreamChatContent(string contendId, string content);

        Task ErrorIframe(string message);
        Task ConnectIframe(object keyValues);
    }
}
