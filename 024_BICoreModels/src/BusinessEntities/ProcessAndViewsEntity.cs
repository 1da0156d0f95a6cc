/*
 * Pairs a process with its views; Views starts as an empty list, and the two-argument constructor
 * replaces it with the list given, which may be null.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ProcessAndViewsEntity
    {
        public ProcessEntity Process { get; set; }

        public List<ViewEntity> Views { get; set; } = new List<ViewEntity>();

        public ProcessAndViewsEntity()
        {
        }

        public ProcessAndViewsEntity(ProcessEntity process)
        {
            this.Process = process;
        }

        public ProcessAndViewsEntity(ProcessEntity process, List<ViewEntity> views)
        {
            this.Views = views;
            this.Process = process;
        }
    }
}
