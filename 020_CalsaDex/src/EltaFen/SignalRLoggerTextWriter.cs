/*
 * Adapts a TextWriter to an ILogger. Every string passed to Write or WriteLine is logged at
 * Information level with a "[WS] - " prefix, so the connection's trace output reaches the
 * application log.
 */
using Microsoft.Extensions.Logging;
using System.IO;
using System.Text;

namespace EltaFen
{
    internal class SignalRLoggerTextWriter : TextWriter
    {
        private readonly ILogger _logger;

        public SignalRLoggerTextWriter(ILogger logger)
        {
            _logger = logger;
        }
        
        public override void WriteLine(string value)
        {
            _logger.LogInformation("[WS] - {Value}", value);
        }

        public override void Write(string value)
        {
            _logger.LogInformation("[WS] - {Value}", value);
        }

        public override Encoding Encoding => Encoding.Default;
    }
}
