/*
 * Holds the table area's height and width as plain integers; ProcessLayoutEntity.Initialize
 * creates one by default.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTableAreaEntity : IProcessTableArea
    {
        public ProcessTableAreaEntity()
        {
        }

        #region Implementation of IProcessTableArea

        public int Height { get; set; }
        public int Width { get; set; }

        #endregion
    }
}
