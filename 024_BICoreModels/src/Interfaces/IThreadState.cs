/*
 * Passes data blocks between threads. ThreadState keeps a growing list of blocks and a parallel
 * list of their states under one lock: the writer calls CreateBlock and then Add for each block,
 * while a reader checks AvailableData and takes blocks in order through GetNextData. TState
 * instead holds two alternating slots for data and state, switching slot whenever Data is read.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.Interfaces
{
    public class ThreadState<T>
    {
        /// <summary>
        /// Index of the last block handed out; -1 means none has been read yet.
        /// </summary>
        private int _read = -1;

        private List<T> _datalist = new List<T>();
        private List<NextBlockState> _statelist = new List<NextBlockState>();
        private readonly object _sync = new object();
        /// <summary>
        /// Public mutable flags; volatile so that a write on one thread is seen by the other.
        /// </summary>
        public volatile bool LoadEnded = false;
        public volatile bool ForceClose = false;
        public volatile bool EndOfRecords = false;

        public Exception LoadingException { get; set; }

        public void CreateBlock()
        {
            var state = NextBlockState.Started;
            lock (_sync)
            {
                _statelist.Add(state);
            }
        }

        public void Add(T data)
        {
            lock (_sync)
            {
                _datalist.Add(data);
                // Marks the state at the new item's index as Ended, so every Add needs an earlier
                // CreateBlock; without one the index is past the end of _statelist and the indexer
                // throws.
                _statelist[_datalist.Count - 1] = NextBlockState.Ended;
            }
        }

        public T GetNextData()
        {
            T value = default(T);

            lock (_sync)
            if (_datalist.Count > 0)
            {
                if (_read + 1 < _datalist.Count)
                {
                    _read++;

                    value = _datalist[_read];
                    // Clears the slot once read so the list stops holding the item; each block is
                    // returned only once, and later calls return default until more data arrives.
                    _datalist[_read] = default(T); 
                }
            }

            return value;
        }

        public NextBlockState AvailableData
        {
            get
            {
                // Once LoadEnded is set this reports Ended regardless of unread blocks; otherwise
                // it gives the next unread block's state, or Started when that block has not been
                // created yet.
                var value = NextBlockState.Ended;

                lock (_sync)
                try
                {
                    if (!LoadEnded)
                    {
                        int nextblockId = _read + 1;

                        if (nextblockId < _statelist.Count)
                        {
                            value = _statelist[nextblockId];
                        }
                        else
                        {
                            value = NextBlockState.Started;
                        }
                    }
                }
                catch (Exception)
                {

                    throw;
                }

                return value;
            }
        }
    }

    public class TState<T>
    {
        private NextBlockState _state1;
        private NextBlockState _state2;

        private T _data1;
        private T _data2;

        private int _blockId = 1;

        public T Data
        {
            get
            {
                if (_blockId == 1)
                {
                    // Reading Data switches the active slot: in slot 1 it returns _data1 and moves
                    // to slot 2; in slot 2 it moves back to 1 and returns _data2. State and both
                    // setters then act on the new slot.
                    _blockId = 2;
                    return _data1;
                }

                if (_blockId == 2)
                {
                    _blockId = 1;
                }

                return _data2;
            }
            set
            {
                if (_blockId == 1)
                {
                    _data1 = value;
                    return;
                }

                _data2 = value;
            }
        }

        public NextBlockState State
        {
            get
            {
                if (_blockId == 1)
                {
                    return _state1;
                }

                return _state2;
            }
            set
            {
                if (_blockId == 1)
                {
                    _state1 = value;
                    return;
                }

                _state2 = value;
            }
        }
    }
}
