/*
 * Specializes DrataliaList4vb6 for IProcessTable items and passes an existing list to the base
 * when one is given.
 */
#region

using System.Collections.Generic;
using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessTableList4Vb6Entity : DrataliaList4vb6<IProcessTable>, IProcessTableList4Vb6
    {
        public ProcessTableList4Vb6Entity()
        {
        }

        public ProcessTableList4Vb6Entity(List<IProcessTable> list) : base(list)
        {
        }

        /// <summary>
        /// Supplies ProcessTableEntity as the concrete type this list creates for new items.
        /// </summary>
        public override IProcessTable CreateInstance()
        {
            return new ProcessTableEntity();
        }
    }
}
