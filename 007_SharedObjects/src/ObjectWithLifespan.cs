/*
 * Caches one value from a supplied creator and rebuilds it on the first read after its lifespan
 * has passed, measured in UTC; nothing is created until Value is first read.
 */
using System;

namespace Shared.Objects
{
    public class ObjectWithLifespan<T> 
    {
        private readonly TimeSpan _lifespan;
        private readonly Func<T> _creator;

        private class Box
        {
            public T Instance;
            public DateTime Expiry;
        }

        private Box _instance;

        /// <exception cref="System.ArgumentNullException">creator</exception>
        public ObjectWithLifespan(TimeSpan lifespan, Func<T> creator)
        {
            _lifespan = lifespan;
            _creator = creator ?? throw new ArgumentNullException("creator");
        }

        public T Value
        {
            get
            {
                var item = _instance;
                // With a zero or negative lifespan, Expiry is never in the future, so each read
                // calls the creator again.
                if (item == null || item.Expiry <= DateTime.UtcNow)
                {
                    item = new Box
                    {
                        Instance = _creator(),
                        Expiry = DateTime.UtcNow + _lifespan
                    };
                    _instance = item;
                }
                return item.Instance;
            }
        }
    }
}
