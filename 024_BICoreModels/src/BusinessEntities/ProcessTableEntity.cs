/*
 * Holds a process table's name and alias together with its position, size and font settings.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTableEntity : IProcessTable
    {
        public ProcessTableEntity()
        {
        }

        public string FontName { get; set; } = string.Empty;

        public string TableAlias { get; set; } = string.Empty;

        public string TableName { get; set; } = string.Empty;

        #region Implementation of IProcessTable

        public double FontSize { get; set; }
        public int Height { get; set; }
        public int Left { get; set; }
        public int RowHeight { get; set; }
        public int Top { get; set; }
        public int Width { get; set; }

        #endregion

        public string TableNameWithAtLibAndAlias => ("@LIB_" + TableName + " " + TableAlias).Trim();
    }
}
