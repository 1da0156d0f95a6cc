/*
 * Reports the result of an API-key login through a result flag, the access key, a license status
 * and an update flag. It carries no user or trace data.
 */
using Shared.Objects;

namespace BICoreModels.ServiceModels
{
    public class ConnectWithApiKeyResponse
    {
        public ConnectWithApiKeyResponse()
        { 
        
        }

        /// <summary>
        /// Both an empty and a four-argument constructor exist. With the empty one, AccessKey stays
        /// null and LicenseStatus stays at the enum's zero value.
        /// </summary>
        public ConnectWithApiKeyResponse(bool connectWithApiKeyResult, 
                                         string accessKey,
                                         LicenseErrorType licenseStatus,
                                         bool hasUpdateToDo)
        {
            ConnectWithApiKeyResult = connectWithApiKeyResult;
            AccessKey = accessKey;
            LicenseStatus = licenseStatus;
            HasUpdateToDo = hasUpdateToDo;
        }

        public bool ConnectWithApiKeyResult { get; set; }

        public string AccessKey { get; set; }

        public LicenseErrorType LicenseStatus{ get; set; }

        public bool HasUpdateToDo { get; set; }
    }
}
