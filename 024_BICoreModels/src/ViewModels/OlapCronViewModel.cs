/*
 * A cron entry of a job, as an expression and its order. It converts from a view, converts from an
 * entity, and converts back to an entity.
 */
using BICoreModels.Views;

namespace BICoreModels.ViewModels
{
    public class OlapCronViewModel
    {
        public OlapCronViewModel() { }

        public OlapCronViewModel(OlapCronView view)
        {
            Expression = view.CronExpression;
            Order = view.CronOrder;
        }

        public OlapCronViewModel(DomainModels.OlapCron entity)
        {
            Expression = entity.CronExpression;
            Order = entity.CronOrder;
        }

        /// <summary>
        /// Creates a new OlapCron from the two fields. Later changes to this model do not reach the
        /// entity.
        /// </summary>
        public DomainModels.OlapCron ToEntity()
        {
            return new DomainModels.OlapCron()
            {
                CronExpression = Expression,
                CronOrder = Order
            };
        }

        public string Expression { get; set; } = string.Empty;
        public int Order { get; set; }
    }
}
