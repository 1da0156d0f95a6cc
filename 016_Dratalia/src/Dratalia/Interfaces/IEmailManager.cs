/*
 * Declares two asynchronous email sends, each returning Task<bool> and taking an optional
 * cancellation token. One is driven by language, token, user, domain, address and links; the other
 * by customer and contact details.
 */
using System.Threading;
using System.Threading.Tasks;

namespace Dratalia.Interfaces
{
    public interface IEmailManager
    {
        Task<bool> SendPasswordAsync(
            string languageCode,
            string token,
            string userName,
            string domain,
            string email,
            string link,
            string url,
            bool isSageMode,
            string bodyStringKey,
            bool isHtml,
            CancellationToken cancellationToken = default);

        /// <summary>
        /// Unlike the password send, this one receives the SMTP server from its caller.
        /// </summary>
        Task<bool> SendRegistrationAsync(
            int customerId,
            string customerName,
            string phoneNumber,
            string contact,
            string contactEmail,
            string cpPath,
            string smtpServer,
            bool isSageMode,
            CancellationToken cancellationToken = default);
    }
}
