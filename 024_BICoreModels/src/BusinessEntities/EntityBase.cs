/*
 * Serves as a base entity with a string ID and description that raise PropertyChanged on every
 * set, and offers a static deep copy that writes an object to memory with DataContractSerializer
 * and reads it back. Derived entities inherit the notifying properties and can override them,
 * since both are virtual.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.Serialization;


namespace BICoreModels.BusinessEntities
{
    public class EntityBase : BICoreModels.Interfaces.IEntity, ICloneable, INotifyPropertyChanged
    {
        #region Interface implementation

        private string _id = string.Empty;
        public virtual string ID
        {
            get
            {
                return _id;
            }
            set
            {
                _id = value;
                // The event is raised even when the new value equals the old one.
                OnPropertyChanged("ID");
            }
        }
        private string _description = string.Empty;
        public virtual string Description
        {
            get
            {
                return _description;
            }
            set
            {
                _description = value;
                OnPropertyChanged("Description");
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Does nothing when no handler is subscribed.
        /// </summary>
        protected void OnPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        /// <summary>
        /// Clona un oggetto attraverso la serializzazione con DataContractSerializer. 
        /// Attenzione sia l'oggetto da clonare ma tutti i sotto-oggetti devono
        /// essere DataContract
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="obj"></param>
        /// <returns></returns>
        public static T CloneEntity<T>(T obj)
        {
            // The serializer is built for the runtime type, so a derived instance round-trips as
            // itself; a null obj throws NullReferenceException here.
            DataContractSerializer dcSer = new DataContractSerializer(obj.GetType());
            MemoryStream memoryStream = new MemoryStream();

            dcSer.WriteObject(memoryStream, obj);
            // Rewinds the stream; otherwise ReadObject would start reading at the end.
            memoryStream.Position = 0;

            T newObj = (T)dcSer.ReadObject(memoryStream);
            return newObj;
        }

        #endregion

        public virtual object Clone()
        {
            return null;
        }


    }
}
