/*
 * Maps a pair of keys to a value by keeping an inner dictionary for each first key inside an outer
 * dictionary. An inner dictionary is created on the first insert for its first key and is never
 * removed, even when Remove empties it.
 */
using System;
using System.Collections.Generic;

namespace Cyrino.Info.Helper
{
    /// <summary>
    /// Good for those classes which uses unique Ids per data source.
    /// </summary>
    public class DoubleKeyDictionary<T, U, V>
        where T : System.IComparable
        where U : System.IComparable
    {
        /// <summary>
        /// Outer map from first key to the inner map of second-key/value pairs.
        /// </summary>
        private System.Collections.Generic.Dictionary<T, Dictionary<U, V>> doubleKeyDictionary;

        public DoubleKeyDictionary()
        {
            this.doubleKeyDictionary = new Dictionary<T, Dictionary<U, V>>();
        }

        /// <summary>
        /// Returns false and keeps the existing value when the pair is already present; otherwise
        /// it inserts, creating the inner map if needed, and returns true.
        /// </summary>
        public Boolean Add(T key1, U key2, V value)
        {
            Dictionary<U, V> dic;

            //Look for the primary key
            if (this.doubleKeyDictionary.ContainsKey(key1))
            {
                dic = this.doubleKeyDictionary[key1];

                if (dic.ContainsKey(key2)) return false;
                
                dic.Add(key2, value);
            }
            else
            {
                dic = new Dictionary<U, V>
                    {
                        { key2, value }
                    };
                
                this.doubleKeyDictionary.Add(key1, dic);
            }

            return true;
        }

        /// <summary>
        /// Always returns true; an existing pair has its value overwritten instead of throwing.
        /// </summary>
        public Boolean AddOrReplace(T key1, U key2, V value)
        {
            Dictionary<U, V> dic;

            //Look for the primary key
            if (this.doubleKeyDictionary.ContainsKey(key1))
            {
                dic = this.doubleKeyDictionary[key1];

                //When it contains
                if (dic.ContainsKey(key2)) //replace instead of raising an exception
                {
                    dic[key2] = value;
                }
                else
                {
                    dic.Add(key2, value);
                }
            }
            else
            {
                dic = new Dictionary<U, V>
                    {
                        { key2, value }
                    };

                this.doubleKeyDictionary.Add(key1, dic);
            }

            return true;
        }
        /// <summary>
        /// Returns false when either key is absent; the inner map stays even after its last entry
        /// is removed.
        /// </summary>
        public Boolean Remove(T key1, U key2)
        {
            //Look for the primary key
            if (this.doubleKeyDictionary.ContainsKey(key1))            
            {
                var dic = this.doubleKeyDictionary[key1];
                //Look for the secondary key
                if (dic.ContainsKey(key2))
                {
                   return dic.Remove(key2);
                }
            }
            return false;
            
        }
        
        /// <summary>
        /// Returns the live inner map, so edits to it show here; an unknown first key throws
        /// KeyNotFoundException.
        /// </summary>
        public Dictionary<U, V> GetAll(T key1)
        {
            return this.doubleKeyDictionary[key1];
        }

        /// <summary>
        /// Returns default(V) when either key is missing, which looks the same as a stored default;
        /// ContainsKeys tells them apart.
        /// </summary>
        public V Get(T key1, U key2)
        {
            ////Look for the primary key
            if (this.doubleKeyDictionary.ContainsKey(key1))            
            {
                var dic = this.doubleKeyDictionary[key1];
                ////Look for the secondary key
                if (dic.ContainsKey(key2))
                {
                    ////Everything went fine
                    return dic[key2];
                }
            }

            return default(V);
        }
        /// <summary>
        /// Counts first keys, not values; a first key whose values were all removed still counts.
        /// </summary>
        public int Count()
        {
            return this.doubleKeyDictionary.Count;
        }

        public int Count(T key1)
        {
            if (this.doubleKeyDictionary.ContainsKey(key1))
            {
                return this.doubleKeyDictionary[key1].Count;
            }
            else
                return 0;
        }

        public Boolean ContainsKeys(T key1, U key2)
        {
            return (this.doubleKeyDictionary.ContainsKey(key1) && this.doubleKeyDictionary[key1].ContainsKey(key2));
        }

    }
}
