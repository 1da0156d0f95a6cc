/*
 * Holds process-wide session state in static properties that any caller can read or replace. The
 * cloud address list is built lazily on its first read. It starts from a JSON list in a settings
 * file under the user's personal folder, then appends the WebServerUrl app setting when no entry
 * matches it. ResetGlobals clears the user ID and the cached list, so the next read of
 * CloudServiceAddresses rebuilds it from the settings again.
 */
using Dratalia.Interfaces;
using CalsaDex.Dratalia.SignalRClient;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Text;

namespace Session
{
    public static class SessionVariables
    {
        public static IServiceManager ServiceManager { get; set; }

        public static bool IsSage { get; set; }
        public static bool IsCloud { get; set; }

        static string userID;
        public static string UserID
        {
            // Callers never get null: an unset or reset ID reads as an empty string.
            get { return userID ?? string.Empty; }
            set { userID = value; }
        }

        static string _browserTabId;
        public static string BrowserTabId
        {
            get { return _browserTabId; }
            set
            {
                // Set-once rule: any second non-null assignment throws, even with the same value,
                // and ResetGlobals does not clear this field.
                if (_browserTabId != null)
                { throw new InvalidOperationException("BrowserTabId is already set"); }

                _browserTabId = value;
            }
        }

        public static SignalRClient WSClient { get; set; }

        static List<string> _cloudServiceAddresses;

        public static List<string> CloudServiceAddresses
        {
            get
            {
                // The list is cached after the first build and is only rebuilt after ResetGlobals
                // sets the field back to null.
                if (_cloudServiceAddresses == null )
                {
                    _cloudServiceAddresses = new List<string>();
                    // The settings file is read only when the IsSage setting parses as a bool; its
                    // value picks the "SEI" or "Dratalia" folder.
                    if (bool.TryParse(ConfigurationManager.AppSettings["IsSage"], out bool isSage))
                    {
                        string path = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
                        path = Path.Combine(path, isSage ? "SEI" : "Dratalia", "Settings", "CloudUrls.json");
                        if (File.Exists(path))
                        {
                            try
                            {
                                // The whole file is read into one buffer and decoded as ASCII
                                // before JSON parsing.
                                using (var f = new FileStream(path, FileMode.Open))
                                {
                                    byte[] buf = new byte[f.Length];
                                    var rlen = f.Read(buf, 0, buf.Length);
                                    _cloudServiceAddresses = JsonConvert.DeserializeObject<List<string>>(Encoding.ASCII.GetString(buf));
                                }
                            }
                            catch { }
                        }
                    }
                    string webServer = ConfigurationManager.AppSettings["WebServerUrl"];
                    if (!_cloudServiceAddresses.ConvertAll(d => d.ToLowerInvariant()).Contains(webServer.ToLowerInvariant()))
                    { _cloudServiceAddresses.Add(webServer); }
                }
                return _cloudServiceAddresses;
            }
        }

        public static void ResetGlobals()
        {
            userID = null;
            _cloudServiceAddresses = null;
        }

        public static int CacheWaitTimeoutSeconds { get; set; } = 60;
    }
}
