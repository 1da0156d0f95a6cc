/*
 * One history record of a job run: short and detailed messages, the log time with its UTC offset,
 * and the run result.
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class HistoryEntity
    {    
        public string Id { get; set; } 
        public string Message { get; set; } 
        public string AdvancedMessage { get; set; } 
        public DateTimeOffset LogTime { get; set; }
        public RunResultType RunResult { get; set; }
    }
}
