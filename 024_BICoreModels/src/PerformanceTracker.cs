using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;

namespace BICoreModels
{

    /// <summary>
    /// Performance Tracker is a simple static class
    /// that allows you to track the amount of time
    /// spent within blocks of code within your application
    /// by simply surrounding a block of code with
    /// start tracker and end tracker. You can start and stop
    /// a given tracker as long as you use the same tracker name
    /// (case matters) and tracker is now class based so
    /// you can also use it on a per object (as appropriate) and
    /// build your instance string dynamically.
    /// </summary>
    public static class PerformanceTracker
    {
        // <summary>
        // Dictionary that holds each of the tracker classes
        // </summary>
        private static readonly ConcurrentDictionary<string, Tracker> dictionary = new ConcurrentDictionary<string, Tracker>();

        /// <summary>
        /// Shared by all callers with no locking, unlike the concurrent dictionary, so nesting is
        /// only tracked correctly on one thread at a time.
        /// </summary>
        private static readonly Stack<Tracker> callStack = new Stack<Tracker>();

        private const string SPACER = "   "; // Used for retaining hierarchy in Text Buffer when querying for formatted text report

        /// <summary>
        /// Starts the tracker timer
        /// </summary>
        /// <param name="reference">reference name of the time you wish to track</param>
        public static void Start(string reference)
        {
            Tracker tracker;
            // Whatever tracker is on top of the stack when a name is first seen becomes its
            // parent, and that link is never changed by later calls.
            Tracker parentTracker = callStack.Count == 0 ? null : callStack.Peek();  // The Parent of this tracker because it is a child of the last tracker that was called

            // Every Start pushes its tracker so that the matching Stop pops it; only a newly
            // created tracker is linked to a parent.
            if (!dictionary.ContainsKey(reference))
            {
                tracker = new Tracker(reference, parentTracker);
                // Check then add is not atomic; if two threads race, the loser's tracker is
                // dropped and the indexer below reads the winner.
                dictionary.TryAdd(reference, tracker);

                // Track the parent and child relationship                
                if (parentTracker != null)
                {
                    parentTracker.AddChild(tracker);
                }
                callStack.Push(tracker);
            }
            else
            {
                tracker = dictionary[reference];
                callStack.Push(tracker);
            }
            
            // StartTimer ignores a running timer, so a second Start before Stop keeps the first
            // start time but still counts a call.
            tracker.StartTimer();
            tracker.IncrementCounter();
        }

        /// <summary>
        /// Reset and start the tracker timer for a given tracker name (case sensitive)
        /// </summary>
        /// <param name="reference">reference name of the time you wish to track</param>
        public static void Restart(string reference)
        {
            Tracker tracker;
            // Same parent and push rule as Start: the parent is fixed only when the name is first
            // created, and every call pushes.
            Tracker parentTracker = callStack.Count == 0 ? null : callStack.Peek();  // The Parent of this tracker because it is a child of the last tracker that was called

            if (!dictionary.ContainsKey(reference))
            {
                tracker = new Tracker(reference, parentTracker);
                dictionary.TryAdd(reference, tracker);

                // Track the parent and child relationship                
                if (parentTracker != null)
                {
                    parentTracker.AddChild(tracker);
                }
                callStack.Push(tracker);
            }
            else
            {
                tracker = dictionary[reference];
                callStack.Push(tracker);
            }

            // Clears elapsed time and call count before starting, so the count becomes 1 after
            // this call.
            tracker.Reset();
            tracker.StartTimer();
            tracker.IncrementCounter();
        }

        /// <summary>
        /// Resets ALL Trackers
        /// </summary>
        public static void ResetAll()
        {
            // Clears names and nesting together; clearing only one would let old parents be
            // attached to new trackers.
            dictionary.Clear();
            callStack.Clear();
        }
        /// <summary>
        /// Stop the tracker timer for a given tracker name (case sensitive)
        /// </summary>
        /// <param name="reference">reference name of the time you wish to track</param>
        public static void Stop(string reference)
        {

            // An unknown name is ignored and does not pop the stack.
            if (dictionary.ContainsKey(reference))
            {

                dictionary[reference].StopTimer();
                try
                {
                    // Pops whatever is on top, not necessarily this tracker, so stops must mirror
                    // starts in reverse order; an empty stack is swallowed.
                    callStack.Pop();

                }
                catch
                {

                }
            }
           
        }

        /// <summary>
        /// Returns the report for a specific tracker reference
        /// </summary>
        /// <param name="reference">reference name for the item you want to query</param>
        /// <returns>report on the tracker</returns>
        public static string Report(string reference)
        {
            if (!dictionary.ContainsKey(reference))
                return "Tracker not found.";
            return dictionary[reference].ToString();
        }

        /// <summary>
        /// Returns a list of all trackers and their results.
        /// </summary>
        /// <returns>tracker data, one line block for each tracker</returns>
        public static string Report()
        {
            StringBuilder sb = new StringBuilder();

            if (dictionary.IsEmpty)
                return "No trackers recorded.";

            foreach (Tracker tracker in dictionary.Values)
            {
                sb.AppendLine(tracker.ToString());
            }

            return sb.ToString();
        }
        /// <summary>
        /// Returns a list of all trackers and their results.
        /// </summary>
        /// <returns>tab delimted and CRLF delimited tracker data</returns>
        public static string ReportHierachical()
        {
            StringBuilder sb = new StringBuilder();

            if (dictionary.IsEmpty)
                return "No trackers recorded.";

            // Only roots are walked here; children print under their parent, so each tracker
            // appears once unless it was added to more than one parent.
            foreach (Tracker tracker in dictionary.Values.Where(element => element.IsTopLevel).ToList())
            {
                sb.Append(tracker.ToStringWithChildren(0));
            }            
            return sb.ToString();
        }
        /// <summary>
        /// Class that keeps track of active timers, their parents, their children and calculates time.
        /// </summary>
        public class Tracker
        {
            private readonly string _name;
            private readonly Stopwatch _timer;
            private readonly Tracker _parent;
            private readonly List<Tracker> _children;
            private long _counter;

            public bool IsTopLevel
            {
                get
                {
                    return _parent == null;
                }
            }

           
            /// <summary>
            /// Construct a tracker class
            /// </summary>
            /// <param name="name">Name of the tracker, used for reference purposes.</param>
            public Tracker(string name, Tracker parent)
            {
               
                _name = name;
                _timer = new Stopwatch();
                _counter = 0;
                _parent = parent;
                _children = new List<Tracker>();
            }

            /// <summary>
            /// Tracks the children of this tracker so counts can be displayed hierachically
            /// </summary>
            /// <param name="child">The child tracker</param>
            public void AddChild(Tracker child)
            {
                // Linear search keeps a child from being listed twice under the same parent.
                if (!_children.Contains(child))
                {
                    _children.Add(child);
                }               
            }
            /// <summary>
            /// Increments the counter if it's not maxed out.
            /// </summary>
            public void IncrementCounter()
            {
                // Stops at long.MaxValue instead of wrapping to a negative count.
                if (_counter < long.MaxValue)
                    _counter += 1;
            }

            /// <summary>
            /// Starts the tracker, has no action if the tracker is already running.
            /// </summary>
            public void StartTimer()
            {
                // Start if not running
                if (!_timer.IsRunning)
                    _timer.Start();
            }

            /// <summary>
            /// Stops the tracker, has no action if the tracker is not running
            /// </summary>
            public void StopTimer()
            {
                // Stop the timer if it's running
                if (_timer.IsRunning)
                    _timer.Stop();
            }

            /// <summary>
            /// Resets the tracker, stops if running, sets back to zero and clears the counter.
            /// </summary>
            public void Reset()
            {
                // Stop the timer if it's running
                if (_timer.IsRunning)
                    _timer.Stop();
                _timer.Reset();
                _counter = 0;
            }

            /// <summary>
            /// Indents three spaces per level, so a grandchild line starts with six spaces.
            /// </summary>
            public string ToStringWithChildren(int level)
            {
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < level; i++)
                {
                    sb.Append(SPACER);
                }
                sb.Append(ToStringOneLine() + Environment.NewLine);                
                foreach (Tracker child in _children)
                {
                    sb.Append(child.ToStringWithChildren(level + 1));
                }
                return sb.ToString();
            }
            public string ToStringOneLine()
            {
                // Tab separated as milliseconds, call count and name, for example 1520, 3 and the
                // name.
                return string.Format("{0}\t{1}\t{2}",
                            _timer.ElapsedMilliseconds,
                            _counter,
                            _name);
            }

            /// <summary>
            /// Formats the tracker as a Name and #calls followed by the time.
            /// </summary>
            public override string ToString()
            {
                // Elapsed prints as a TimeSpan, for example 00:00:01.5200000, unlike the
                // millisecond form of the one line report.
                return _name + Environment.NewLine + "   Calls count:" + _counter + Environment.NewLine + "   Time:" + _timer.Elapsed;
            }
        }
    }
}
