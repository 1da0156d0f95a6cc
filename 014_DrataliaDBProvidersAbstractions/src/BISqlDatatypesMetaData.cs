/*
 * Maps a provider type name and code to a .NET data type name.
 */
namespace Dratalia.DBProviders.Abstractions;
public class BISqlDatatypesMetaData
{
    public string TypeName { get; set; }
    public int ProviderDbType { get; set; }
    private string _dataType = string.Empty;

    /// <summary>
    /// A null or empty value reads back as "System.Object", so the getter never returns an empty
    /// name.
    /// </summary>
    public string DataType { 
        get
        {
            if (string.IsNullOrEmpty(_dataType)) return typeof(object).FullName;
            return _dataType;
        }
        set 
        {
            _dataType = value;
        }
    }
}
