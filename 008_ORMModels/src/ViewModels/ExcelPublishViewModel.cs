/*
 * A view model holding a process ID, a process name and a published flag. It is copied field for
 * field from either the ExcelPublish domain entity or ExcelPublishView. The parameterless
 * constructor leaves ProcessID at zero, ProcessName null and Published false.
 */
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public class ExcelPublishViewModel
    {
        private int processID;
        private string processName;
        private bool published;

        public int ProcessID
        {
            get { return processID; }
            set { processID = value; }
        }

        public string ProcessName
        {
            get { return processName; }
            set { processName = value; }
        }

        public bool Published
        {
            get { return published; }
            set { published = value; }
        }

        public ExcelPublishViewModel() { }

        public ExcelPublishViewModel(ExcelPublish entity)
        {
            this.ProcessID = entity.ProcessID;
            this.ProcessName = entity.ProcessName;
            this.Published = entity.Published;
        }

        /// <summary>
        /// Makes the same three copies as the domain overload, so both sources give identical view
        /// models for equal values.
        /// </summary>
        public ExcelPublishViewModel(BICoreModels.Views.ExcelPublishView entity)
        {
            this.ProcessID = entity.ProcessID;
            this.ProcessName = entity.ProcessName;
            this.Published = entity.Published;
        }
    }
}
