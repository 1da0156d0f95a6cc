/*
 * A trace event carrying an advanced message text and a list of IError entries.
 */
namespace BICoreModels.Interfaces
{
    using System.Collections.Generic;

    public interface IDrataliaTraceEvent
    {
        string GetAdvancedMessage();

        List<IError> Errors { get; set; }
    }
}
