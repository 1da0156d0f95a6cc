namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that contains profiling information
    /// </summary>
    public interface IProfile : IEntity, ICloneable
    {
        public string UserName { get; set; }

        /// <summary>
        /// Username and Password connect as CompanyId.
        /// </summary>
        public string Password { get; set; }

        public string CompanyId { get; set; }      
    }
}
