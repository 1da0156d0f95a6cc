/*
 * Groups the field-area and table-area layout settings. The constructor calls Initialize, which
 * assigns fresh default area objects, so calling it again later discards any settings already
 * made.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessLayoutEntity : IProcessLayout
    {
        public ProcessLayoutEntity()
        {
            Initialize();
        }

        public void Initialize()
        {
            FieldArea = new ProcessFieldAreaEntity();
            TableArea = new ProcessTableAreaEntity();
        }

        #region Implementation of IProcessLayout

        public IProcessFieldArea FieldArea { get; set; }

        public IProcessTableArea TableArea { get; set; }

        #endregion
    }
}
