/*
 * Runtime settings for job execution: hosting mode flags, the central point path, the concurrency
 * limit, base URLs and SMTP settings.
 */
namespace BICoreModels.BusinessEntities
{
    public class JobExecutionConfig
    {
        public bool IsCloud { get; set; }
        public bool IsInteractive { get; set; }
        public bool IsSageMode { get; set; }
        public string CentralPointPath { get; set; }
        /// <summary>
        /// Defaults to 4 concurrent tasks unless configured otherwise.
        /// </summary>
        public int MaxConcurrentTasks { get; set; } = 4;
        public string WebAppUrl { get; set; }
        public string ExtLinksBaseUrl { get; set; }
        public SmtpConfig SmtpConfig { get; set; }
    }
}
