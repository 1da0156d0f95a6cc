/*
 * Holds one cron expression string, defaulting to empty, with a sort position.
 */
namespace BICoreModels.DomainModels
{
    public class OlapCron
    {
        public int CronOrder { get; set; }
        public string CronExpression { get; set; } = string.Empty;
    }
}
