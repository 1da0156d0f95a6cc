namespace BICoreModels.Interfaces
{
    using System;
    /// <summary>
    /// Interface that define a field description dictionnary object for a datasource 
    /// </summary>
    public interface IDatabaseFieldDictionnary : IEntity, ICloneable
    {       
        public string Server { get; set; }

        public string Database { get; set; }

        public string Schema { get; set; }

        public string Table { get; set; }

        public string Field { get; set; }

        public string Lang { get; set; }

        public string FieldDescription { get; set; }
    }
}
