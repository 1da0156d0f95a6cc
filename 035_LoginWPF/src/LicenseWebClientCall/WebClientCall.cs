/*
 * Sends three license requests (logout, connect with token, keep-alive) as HTTP GETs to a local
 * service and waits briefly for each answer. Each public method builds a WebClient with query
 * parameters and starts an asynchronous download. Its completion handler stores the response text
 * in a public string field. The method then checks that field, sleeps 3 seconds once if it is
 * still null, and on a second miss cancels the request and stores an empty string. The public
 * methods always return true, so callers read the matching field: empty means no answer arrived in
 * time.
 */
using System;
using System.Net;
using System.Threading;

namespace LoginWPF.LicenseWebClientCall
{
    public class WebClientCall
    {
        /// <summary>
        /// Null until a logout answer arrives; set to an empty string when the wait ran out.
        /// </summary>
        public string LogOutString;
        public string ConnectWithTokenString;
        public string IamstillaliveString;

        public WebClientCall()
        {

        }

        public bool LogOut(string loginToken)
        {
            var uri = new Uri($"http://localhost:184/License/Logout");

            var client = StartLogout(uri, loginToken);
            // Blocks the calling thread for up to 3 seconds while the completion handler may fill
            // LogOutString.
            CheckAndFinalizeLogout(client);

            client.Dispose();
            return true;
        }

        private WebClient StartLogout(Uri uri, string loginToken)
        {
            var client = new WebClient
            {
                QueryString =
                {
                    {"LoginToken", loginToken},
                }
            };

            client.DownloadStringCompleted += StartLogout_Completed;
            client.DownloadStringAsync(uri);

            return client;
        }
        private void StartLogout_Completed(object sender, DownloadStringCompletedEventArgs e)
        {
            // A cancelled or failed download leaves the field null, so the check that follows
            // falls back to an empty string.
            if (e.Cancelled || e.Error != null)
            {
                return;
            }

            LogOutString = e.Result;
        }
        private void CheckAndFinalizeLogout(WebClient client)
        {
            // A single 3-second sleep rather than a polling loop, so an answer taking longer than
            // that is abandoned.
            if (LogOutString == null)
            {
                Thread.Sleep(3000);
            }

            if (LogOutString == null)
            {
                // After CancelAsync the handler sees Cancelled and returns, so the empty string
                // set here is not overwritten.
                client.CancelAsync();
                LogOutString = string.Empty;
            }
        }

        public bool ConnectWithToken(string user, string password, string cpPath, string tcpAddress)
        {
            var uri = new Uri($"http://localhost:184/License/ConnectWithToken");

            // The model only gathers the four values that are copied into the query string below.
            var licenseModel = new LicenseActionModel();
            licenseModel.User = user;
            licenseModel.Password = password;
            licenseModel.CPPath = cpPath;
            licenseModel.TcpAddr = tcpAddress;

            var client = StartConnectWithToken(uri, licenseModel);
            CheckAndFinalizeConnectWithToken(client);

            client.Dispose();
            return true;
        }

        private WebClient StartConnectWithToken(Uri uri, LicenseActionModel model)
        {
            // Credentials, path and address travel as query-string parameters of the GET, along
            // with a fixed PID value.
            var client = new WebClient
            {
                QueryString =
                {
                    {"User", model.User },
                    {"Password", model.Password },
                    {"CPPath", model.CPPath },
                    {"TcpAddr", model.TcpAddr },
                    {"PID", "0895" },
                }
            };

            client.DownloadStringCompleted += StartConnectWithToken_Completed;
            client.DownloadStringAsync(uri);

            return client;
        }

        private void StartConnectWithToken_Completed(object sender, DownloadStringCompletedEventArgs e)
        {
            if (e.Cancelled || e.Error != null)
            {
                return;
            }

            ConnectWithTokenString = e.Result;
        }

        private void CheckAndFinalizeConnectWithToken(WebClient client)
        {
            if (ConnectWithTokenString == null)
            {
                Thread.Sleep(3000);
            }

            if (ConnectWithTokenString == null)
            {
                client.CancelAsync();
                ConnectWithTokenString = string.Empty;
            }
        }

        /// <summary>
        /// Sends one keep-alive request and waits for it the same way as LogOut; nothing here
        /// repeats it.
        /// </summary>
        public bool StartIAmStillAlive(string loginToken)
        {
            var uri = new Uri($"http://localhost:184/License/IAmStillAlive");

            var licenseModel = new LicenseActionModel();
            licenseModel.LoginToken = loginToken;

            var client = StartIAmStillAlive(uri, licenseModel);
            CheckAndFinalizeIAmStillAlive(client);

            client.Dispose();
            return true;
        }

        private WebClient StartIAmStillAlive(Uri uri, LicenseActionModel model)
        {
            var client = new WebClient
            {
                QueryString =
                {
                    {"LoginToken", model.LoginToken },
                }
            };

            client.DownloadStringCompleted += StartIAmStillAlive_Completed;
            client.DownloadStringAsync(uri);

            return client;
        }

        private void StartIAmStillAlive_Completed(object sender, DownloadStringCompletedEventArgs e)
        {
            if (e.Cancelled || e.Error != null)
            {
                return;
            }

            IamstillaliveString = e.Result;
        }

        private void CheckAndFinalizeIAmStillAlive(WebClient client)
        {
            if (IamstillaliveString == null)
            {
                Thread.Sleep(3000);
            }


            // Reached with null both when the request failed and when it was still running after
            // the sleep.
            if (IamstillaliveString == null)
            {
                client.CancelAsync();
                IamstillaliveString = string.Empty;
            }
        }
    }
}
