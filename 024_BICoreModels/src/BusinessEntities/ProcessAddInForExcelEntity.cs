/*
 * Holds a process's add-in settings: published and dynamic flags as integers plus timeout and
 * cache settings.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class ProcessAddInForExcelEntity : IProcessAddInForExcel
    {
        public ProcessAddInForExcelEntity()
        {
            Initialize();
        }

        /// <summary>
        /// Replaces TimeOut and Cache with fresh default objects; the constructor calls it so
        /// neither starts null.
        /// </summary>
        public void Initialize()
        {
            TimeOut = new ProcessTimeOutEntity();
            Cache = new ProcessCacheEntity();
        }

        public int Published { get; set; }

        public int DynamicOlap { get; set; }

        public IProcessTimeOut TimeOut { get; set; }

        public IProcessCache Cache { get; set; }
    }
}
