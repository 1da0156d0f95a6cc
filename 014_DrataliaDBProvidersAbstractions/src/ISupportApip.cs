/*
 * Holds APIP location, custom API flag and connection path settings.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public interface ISupportApip
    {
        string ApipLocation { get; set; }

        bool IsCustomAPI { get; set; }

        string ConnectionPath { get; set; }
    }
}
