/*
 * One configuration key with its value, plus the DATASYNC_URL key name as a constant.
 */
namespace BICoreModels.ViewModels
{
    public class CPConfigKeyValuesModel
    {
        public string Key { get; set; }
        public string Value { get; set; }
        public const string DATASYNC_URL_KEY = "DATASYNC_URL";
    }
}
