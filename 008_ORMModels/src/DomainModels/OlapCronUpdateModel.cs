/*
 * Plain data carrier pairing a job id with a cron expression and an order.
 */
namespace ORMModels.DomainModels
{
    public  class OlapCronUpdateModel
    {
        public string JobId { get; set; }
        public string CronExpression { get; set; }
        public int CronOrder { get; set; }
    }
}
