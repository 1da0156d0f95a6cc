/*
 * A license option: an integer code with a string value, both settable.
 */
namespace BICoreModels.Interfaces
{
    public interface ILicenseOption
    {
        int Code { get; set; }

        string Value { get;  set; }
    }
}
