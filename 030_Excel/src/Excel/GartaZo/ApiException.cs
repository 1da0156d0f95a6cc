using System;

namespace Excel.GartaZo
{
    /// <summary>
    /// A call the web server answered with a status other than success.
    /// </summary>
    public class ApiException : Exception
    {
        public ApiException(string message, int statusCode, string response, Exception innerException = null)
            : base(message + "\n\nStatus: " + statusCode + "\nResponse: \n" + (response == null ? "(null)" : response.Substring(0, Math.Min(response.Length, 512))), innerException)
        {
            StatusCode = statusCode;
            Response = response;
        }

        public int StatusCode { get; }

        public string Response { get; }
    }
}
