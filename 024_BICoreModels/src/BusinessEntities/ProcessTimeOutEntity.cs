/*
 * Holds four integer timeout settings for a process: a threshold plus values for cache fill,
 * group-by selects and where selects.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTimeOutEntity : IProcessTimeOut
    {
        public ProcessTimeOutEntity()
        {
        }

        #region Implementation of IProcessTimeOut

        public int Threshold { get; set; }
        public int CacheFill { get; set; }
        public int SelectGroupBy { get; set; }
        public int SelectWhere { get; set; }

        #endregion
    }
}
