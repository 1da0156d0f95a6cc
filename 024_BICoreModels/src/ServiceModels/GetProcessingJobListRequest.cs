/*
 * Sends a login token and a DateTime, the type the System import supplies. The empty constructor
 * leaves Time at DateTime.MinValue.
 */
using System;

namespace BICoreModels.ServiceModels
{
    public class GetProcessingJobListRequest
    {
        public GetProcessingJobListRequest()
        {
        }

        public GetProcessingJobListRequest(string loginToken, DateTime time)
        {
            LoginToken = loginToken;
            Time = time;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.DateTime Time
        {
            get;
            set;
        }
    }
}
