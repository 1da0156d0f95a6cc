/*
 * Lists license file versions; StringEnumConverter and the EnumMember attributes make JSON and
 * data contract serializers write each member as text such as "V9", not as a number.
 */
using System.ComponentModel;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace BICoreModels.Enums.License
{
    /// <summary>
    /// Specifies the version of the license file
    /// </summary>
    [JsonConverter(typeof(StringEnumConverter))]
    [DataContract]
    public enum LicenseVersion
    {
        /// <summary>
        /// None is -1, so a default-initialized value is V8 (0), not None.
        /// </summary>
        [EnumMember(Value = "None")]
        None = -1,

        [EnumMember(Value = "V8")]
        V8 = 0,

        [EnumMember(Value = "V9")]
        V9 = 1,

        [EnumMember(Value = "V2025")]
        V2025 = 2
    }
}
