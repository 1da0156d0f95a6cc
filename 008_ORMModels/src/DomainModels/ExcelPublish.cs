/*
 * Records a numeric process id, the process name and a published flag, all set through the
 * constructors.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class ExcelPublish : Entity<int>, IAggregateRoot 
    {
        /// <summary>
        /// Protected, so outside code must use one of the public constructors.
        /// </summary>
        protected ExcelPublish() : base() { }
        public ExcelPublish(int processID, string processName, bool published)
        {
            ProcessID = processID;
            ProcessName = processName;
            Published = published;
        }

        /// <summary>
        /// Takes the flag as a number: any value above 0 gives true, so 1 maps to true and 0 or
        /// -0.5 to false.
        /// </summary>
        public ExcelPublish(int processID, string processName, decimal published)
        {
            ProcessID = processID;
            ProcessName = processName;
            Published = published > 0;
        }

        /// <summary>
        /// ProcessID is the entity's Id under another name.
        /// </summary>
        [RecordId]
        public new int ProcessID
        {
            get { return Id; }
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                Id = value;
            }
        }
        /// <summary>
        /// Private setters mean outside code can set these only through a constructor.
        /// </summary>
        public string ProcessName { get; private set; }
        public bool Published { get; private set; }
    }
}
