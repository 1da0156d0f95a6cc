namespace BICoreModels.Interfaces
{
    using System;

    /// <summary>
    /// Interface that define a datasource key pair object 
    /// </summary>
    public interface IKeyPairProfile : IEntity, ICloneable
    {
        /// <summary>
        /// Key pair credentials; PassPhrase unlocks PrivateKey when the key is protected.
        /// </summary>
        public string KeyUser { get; set; }

        public string PrivateKey { get; set; }

        public string PrivateKeyName { get; set; }
        
        public string PassPhrase { get; set; }
    }
}
