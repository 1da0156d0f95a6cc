namespace CalsaDex.Dratalia.SignalRClient;

internal class ClientRetryPolicy
{
    private int _current;
    /// <summary>
    /// Delay before each reconnect attempt, in order; seven entries allow seven attempts, about 192
    /// seconds of waiting in total, before retries run out.
    /// </summary>
    private static readonly int[] _delays =
    {
        0, 2000, 10000, 30000,
        // client attempts to reconnect every 30 seconds
        30000,
        // client attempts to reconnect every 1 minutes
        60000, 60000
    };

    public bool IsMaxRetriesReached => _current >= _delays.Length;
    
    public void Reset()
    {
        _current = 0;
    }

    /// <summary>
    /// Returns null once all delays are used, until Reset is called.
    /// </summary>
    public int? NextRetryDelayInMilliSeconds()
    {
        return _current < _delays.Length ? _delays[_current++] : null;
    }
}
