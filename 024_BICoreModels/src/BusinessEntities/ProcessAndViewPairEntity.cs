using System;
using System.ComponentModel.DataAnnotations;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// This entity will safe the Type of the connection (Which processes are connectet to each other) for the most common (easy) one.
    /// Input Output is not the only way.
    /// Definition Id, View Id and Type is the primary key of this table.
    /// </summary>
    public class ProcessAndViewPairEntity
    {
        public string ProcessID { get; set; }
        public string ViewID { get; set; }
        public CommandCenterTypeView Type { get; set; } = CommandCenterTypeView.None;
        public CommandCenterTypeViewSubType SubType { get; set; }
        public ProcessAndViewPairEntity()
        {
        }
    }
}
