/*
 * Holds one cron expression, which defaults to empty text, and its order.
 */
namespace BICoreModels.Views
{
    public class OlapCronView
    {
        public int CronOrder { get; set; }

        public string CronExpression { get; set; } = string.Empty;
    }
}
