/*
 * Matrix header settings: an int display-on-top-row flag and a key field name.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessMatrixHeader
    {
        int DisplayOnTopRow { get; set; }

        string KeyField { get; set; }
    }
}
