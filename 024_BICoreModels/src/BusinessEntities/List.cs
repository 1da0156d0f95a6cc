/*
 * Two list types: DrataliaList is a List<TEntity> limited to reference types with parameterless
 * constructors, and DrataliaList4vb6 offers index-based Get and Set plus the usual list operations
 * by forwarding each call to an IList<T> it wraps. The wrapper keeps the list it was given rather
 * than a copy, so changes made through either side are seen by both.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public class DrataliaList<TEntity> : List<TEntity> where TEntity : class, new()
    {
        public DrataliaList()
        { }
    }

    public abstract class DrataliaList4vb6<T>
    {
        public abstract T CreateInstance();
        /// <summary>
        /// Stays null when the parameterless constructor is used; every member except Count and
        /// Items then throws NullReferenceException, and Items returns null.
        /// </summary>
        private IList<T> _list;
        public DrataliaList4vb6(IList<T> list)
        {
            this._list = list;
        }
        public DrataliaList4vb6()
        {
        }
        public void Add(T item)
        {
            this._list.Add(item);
        }

        public void Clear()
        {
            this._list.Clear();
        }

        public bool Contains(T item)
        {
            return this._list.Contains(item);
        }

        /// <summary>
        /// Returns 0 instead of throwing when no list has been supplied.
        /// </summary>
        public int Count
        {
            get
            {
                int count = 0;
                if (this._list != null)
                {
                    count = this._list.Count;
                }
                return count;
            }
        }

        public T Get(int index)
        {
            return this._list[index];
        }

        public int IndexOf(T item)
        {
            return this._list.IndexOf(item);
        }

        public void CopyTo(T[] array, int arrayIndex)
        {
            this._list.CopyTo(array, arrayIndex);
        }

        public void Insert(int index, T item)
        {
            this._list.Insert(index, item);
        }

        public bool Remove(T item)
        {
            return this._list.Remove(item);
        }

        public void RemoveAt(int index)
        {
            this._list.RemoveAt(index);
        }

        public void Set(int index, T item)
        {
            this._list[index] = item;
        }

        public virtual IList<T> Items
        {
            get
            {
                return this._list;
            }
        }
    }
}
