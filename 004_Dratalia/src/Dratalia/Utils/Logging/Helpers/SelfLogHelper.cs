using Serilog.Debugging;

namespace Dratalia.Utils.Logging.Helpers;

public static class SelfLogHelper
{
    public static void Write(string message, bool addErrorPrefix = false, bool addDratalia = true)
    {
        string output = message;

        if (addErrorPrefix)
            output = "Error -" + output;

        // The tag is added after the error prefix, giving "[Dratalia]Error -message" with no
        // spaces.
        if (addDratalia)
            output = "[Dratalia]" + output;

        SelfLog.WriteLine(output);
    }
}
