/*
 * Holds version, release and build strings that default to empty. BuildDigits splits Build on
 * dots, so "7.2.15" gives three parts, and a null Build gives an empty array.
 */
namespace BICoreModels.ServiceModels
{
    public class DrataliaVersionInfoResponse
    {
        public string Version { get; set; } = string.Empty;
        public string Release { get; set; } = string.Empty;
        public string Build { get; set; } = string.Empty;

        public string[] BuildDigits => Build?.Split('.') ?? System.Array.Empty<string>();
    }
}
