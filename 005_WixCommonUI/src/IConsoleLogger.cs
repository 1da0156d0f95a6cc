namespace Wix.Common.UI
{
    /// <summary>
    /// Writes messages for silent and passive runs, where no window shows them.
    /// </summary>
    public interface IConsoleLogger
    {
        void WriteLog(string message);
    }
}
