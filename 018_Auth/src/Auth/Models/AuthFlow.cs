/*
 * Tracks one authentication flow: a GUID id, its creation time and the requests made in it.
 * AddRequest links each new request to the flow, and Complete marks the flow finished with a UTC
 * timestamp.
 */
using Auth.Models.Enums;
using Auth.Models.Flow.RequestParameters;

namespace Auth.Models;

public class AuthFlow
{
    public string Id { get; set; } = Guid.NewGuid().ToString();
    public DateTimeOffset TimeCreated { get; set; } = DateTimeOffset.UtcNow;
    public IList<AuthRequest> Requests { get; } = new List<AuthRequest>();
    public RequestTypes RequestType { get; set; }
    public DateTimeOffset? TimeCompleted { get; set; }
    public bool IsComplete { get; set; }

    public AuthRequest AddRequest(RequestParameters parameters)
    {
        // Each request gets its own random nonce and takes the flow's Id as its FlowId.
        var request = new AuthRequest() { Parameters = parameters, Nonce = Guid.NewGuid().ToString(), FlowId = Id };
        Requests.Add(request);
        return request;
    }

    public void Complete()
    {
        IsComplete = true;
        TimeCompleted = DateTimeOffset.UtcNow;
    }
}
