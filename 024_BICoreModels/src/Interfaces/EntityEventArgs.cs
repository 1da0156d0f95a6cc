/*
 * Event arguments carrying one typed object, settable afterwards only inside this assembly.
 */
using System;

namespace BICoreModels.Interfaces
{
    public class EntityEventArgs<T> : EventArgs
    {
        public EntityEventArgs(T tObject)
        {
            TypedObject = tObject;
        }

        public T TypedObject { get; internal set; }
    }
}
