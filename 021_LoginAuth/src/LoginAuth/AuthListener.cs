/*
 * Waits for the single browser callback that ends an external login. ListenOnUrl registers a
 * prefix and starts an HttpListener. GetContextAsync then loops on a worker task: each round
 * issues BeginGetContext and waits up to 100 ms, until ListenerCallback stores the received
 * context and sets the flag the loop checks. The callback and the loop share _context,
 * _isRequestreceived and _ct. SendResponseToBrowser writes a localized completion page to that
 * context, and Dispose aborts and closes the listener.
 */
using System;
using System.IO;
using System.Reflection;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using System.Text;
using Dratalia.SharedResources;
using LoginAuth.Helpers;

namespace LoginAuth
{
    public class AuthListener : IDisposable
    {
        private bool _disposedValue = false;
        private HttpListener _listener;

        /// <summary>
        /// Kept so ListenerCallback, which only receives the IAsyncResult, can ignore a request
        /// that arrives after cancellation.
        /// </summary>
        private CancellationToken _ct;
        private HttpListenerContext _context;
        /// <summary>
        /// Reset at the start of each GetContextAsync call, and set by ListenerCallback only after
        /// _context has been stored.
        /// </summary>
        private bool _isRequestreceived;

        #region "Logging"
        private readonly string _providerId;
        private readonly string _cpPath;
        #endregion

        public AuthListener(string providerId, string cpPath)
        {
            _listener = new HttpListener();
            _providerId = providerId;
            _cpPath = cpPath;
        }

        public void ListenOnUrl(string url)
        {
            if (url == null)
            {
                throw new ArgumentNullException(nameof(url));
            }
            if (!url.EndsWith("/"))
            {
                url = url + "/";
            }
            _listener.Prefixes.Add(url);
            _listener.Start();
        }

        public async Task<HttpListenerContext> GetContextAsync(CancellationToken ct)
        {
            _ct = ct;
            _isRequestreceived = false;
            ct.ThrowIfCancellationRequested();

            await System.Threading.Tasks.Task.Run(() =>
            {
                while (true)
                {
                    ct.ThrowIfCancellationRequested();
                    if (_isRequestreceived)
                    {
                        break;
                    }
                    try
                    {
                        // The 100 ms bound lets the loop re-check the token and the flag
                        // regularly. The WaitOne result is ignored, so exiting the loop depends
                        // only on the flag or on cancellation.
                        _listener.BeginGetContext(new AsyncCallback(ListenerCallback), _listener).AsyncWaitHandle.WaitOne(100, true);
                    }
                    catch (Exception ex)
                    {
                        // The error is logged and the loop continues, so it keeps trying until a
                        // request arrives or the token is cancelled.
                        LogHelpers.LogError(_providerId, _cpPath, "HttpListener Error : " + ex.Message);
                    }
                }
            }, ct);
            return _context;
        }

        public void ListenerCallback(IAsyncResult result)
        {
            try
            {
                // After cancellation or Dispose, the result is left unfinished and no context is
                // published.
                if ((_ct.IsCancellationRequested || _disposedValue))
                {
                    return;
                }
                HttpListener listener = (HttpListener)result.AsyncState;
                HttpListenerContext newContext = listener.EndGetContext(result);
                // The context is stored before the flag is set, so the loop returns the new
                // context once it sees the flag.
                _context = newContext;
                _isRequestreceived = true;
            }
            catch (Exception ex)
            {
                LogHelpers.LogError(_providerId, _cpPath, ex.Message);
            }
        }

        public static void SendResponseToBrowser(HttpListenerContext context)
        {
            // The page template is read from an assets folder next to the executing assembly, and
            // its three placeholders are replaced with localized strings.
            string fileOnDisk = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "assets\\AuthComplete.html");
            string responseString = File.ReadAllText(fileOnDisk);
            responseString = responseString.Replace("@@STR_PAGE_TITLE", SharedResourceManager.GetString("STR_LOGIN_COMPLETE"))
                                           .Replace("@@LOGIN_MESSAGE", SharedResourceManager.GetString("MSG_LOGIN_COMPLETE"))
                                           .Replace("@@MSG_CLOSE_PAGE", SharedResourceManager.GetString("MSG_CLOSE_PAGE"));

            HttpListenerResponse response = context.Response;
            byte[] buffer = Encoding.UTF8.GetBytes(responseString);
            // The length header is set before any body bytes are written, because response headers
            // are sent with the first write.
            response.ContentLength64 = buffer.Length;
            Stream responseOutput = response.OutputStream;
            // The write is not awaited, so the method returns before the page is sent. The
            // continuation closes the output stream, and that completes the browser's response.
            responseOutput.WriteAsync(buffer, 0, buffer.Length).ContinueWith((System.Threading.Tasks.Task task) =>
            {
                // Closing the output stream once written
                responseOutput.Close();
            });
        }

        protected virtual void Dispose(bool disposing)
        {
            // The flag makes repeated calls do nothing. It is also read by ListenerCallback to
            // drop late results. The listener is only aborted and closed when disposing is true.
            if (!_disposedValue)
            {
                if (disposing)
                {
                    _listener.Abort();
                    _listener.Close();
                }
                _context = null;
                _listener = null;
                _disposedValue = true;
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
}
