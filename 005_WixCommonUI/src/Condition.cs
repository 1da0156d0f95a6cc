/*
 * Holds a condition value along with its message and title.
 */
namespace Wix.Common.UI
{
    public class Condition
    {
        public string ConditionValue { get; set; }
        public string ConditionMessage { get; set; }
        public string ConditionTitle { get; set; }
    }
}
