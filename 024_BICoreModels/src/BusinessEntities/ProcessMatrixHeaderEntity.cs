/*
 * Holds a matrix header's KeyField, which defaults to empty, and an integer DisplayOnTopRow
 * setting, with no further logic.
 */
#region

using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessMatrixHeaderEntity : IProcessMatrixHeader
    {
        public ProcessMatrixHeaderEntity()
        {
            //parameterless constructor is neccessary for Deserialization of XML
        }

        public string KeyField { get; set; } = string.Empty;

        #region Implementation of IProcessMatrixHeader

        public int DisplayOnTopRow { get; set; }

        #endregion
    }
}
