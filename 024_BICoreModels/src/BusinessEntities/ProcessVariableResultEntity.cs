/*
 * Wraps a variable together with a Result, which starts as an empty string, and a success flag.
 * The constructor stores the given entity reference, not a copy.
 */
namespace BICoreModels.BusinessEntities
{
    public class ProcessVariableResultEntity
    {
        public ProcessVariableResultEntity()
        {
        }

        public ProcessVariableResultEntity(ProcessVariableEntity entity)
        {
            Variable = entity;
        }

        public object Result { get; set; } = string.Empty;

        public ProcessVariableEntity Variable { get; set; }

        public bool isSuccess { get; set; }
    }
}
