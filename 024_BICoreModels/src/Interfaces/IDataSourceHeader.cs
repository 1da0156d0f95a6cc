namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that defines an entity header
    /// It doesnt fetch all the data of the entity
    /// </summary>
    public interface IDataSourceHeader : BICoreModels.Interfaces.IEntity, ICloneable
    {
        /// <summary>
        /// Header carries only identity and a short text, so callers that need connection details
        /// must load the full IDataSource.
        /// </summary>
        public string ShortDescription { get; set; }
    }
}
