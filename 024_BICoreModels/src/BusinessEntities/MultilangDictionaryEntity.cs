/*
 * MultilangDictionaryEntity is a time-limited cache of nested concurrent dictionaries: its clock
 * restarts on construction and on every Dictionary assignment, and IsExpired reports when the
 * limit has passed. MultiLangGridDataEntity holds grid rows, starting with an empty list.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class MultilangDictionaryEntity : IMultilangDictionary
    {
        private ConcurrentDictionary<string, ConcurrentDictionary<string, string>> _dictionary;
        private DateTime _cacheTime;
        private int _expirationMinutes = 20;

        public MultilangDictionaryEntity(int expirationMinutes)
        {
            _expirationMinutes = expirationMinutes;
            Reset();
        }

        private void Reset()
        {
            this._cacheTime = DateTime.Now;
        }
        public ConcurrentDictionary<string, ConcurrentDictionary<string, string>> Dictionary
        {
            get { return this._dictionary; }
            set
            {
                this._dictionary = null;
                this._dictionary = value;
                this.Reset();
            }
        }
        public bool IsExpired
        {
            // Compares elapsed minutes with the limit: with 20 minutes and a set at 10:00 it is
            // false at 10:19 and true from 10:20, and a limit of 0 or less makes it true at once.
            get { return (System.DateTime.Now - _cacheTime).TotalMinutes >= _expirationMinutes; }
        }
        public string ID { get; set; }
        public string Description { get; set; }
        /// <summary>
        /// The clone shares the same dictionary instance, and assigning it through Dictionary
        /// restarts the clone's clock, so the clone expires later than the original.
        /// </summary>
        public object Clone() { return new MultilangDictionaryEntity(this._expirationMinutes) { ID = ID, Description = Description, Dictionary = this._dictionary }; }
    }

    public class MultiLangGridDataEntity
    {
        public MultiLangGridDataEntity()
        {
            MultiLangGridRows = new List<MultiLangGridRowEntity>();
        }
        public List<MultiLangGridRowEntity> MultiLangGridRows { get; set; }


    }
}
