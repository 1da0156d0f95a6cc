// Stand-in for Prism (Prism.Core, not served here): the Prism.Events namespace that five files of 005
// import. A small working replacement of its core: an aggregator handing out one event per type, and
// an event that delivers a payload to its subscribers.
using System;
using System.Collections.Generic;

namespace Prism.Events
{
    public interface IEventAggregator
    {
        TEventType GetEvent<TEventType>() where TEventType : PubSubEvent, new();
    }

    public class EventAggregator : IEventAggregator
    {
        private readonly Dictionary<Type, PubSubEvent> _events = new();

        public TEventType GetEvent<TEventType>() where TEventType : PubSubEvent, new()
        {
            lock (_events)
            {
                if (!_events.TryGetValue(typeof(TEventType), out var existing))
                {
                    existing = new TEventType();
                    _events[typeof(TEventType)] = existing;
                }
                return (TEventType)existing;
            }
        }
    }

    public abstract class PubSubEvent
    {
    }

    public class PubSubEvent<TPayload> : PubSubEvent
    {
        private readonly List<Action<TPayload>> _subscribers = new();

        public void Subscribe(Action<TPayload> action)
        {
            lock (_subscribers) { _subscribers.Add(action); }
        }

        public void Unsubscribe(Action<TPayload> action)
        {
            lock (_subscribers) { _subscribers.Remove(action); }
        }

        public void Publish(TPayload payload)
        {
            Action<TPayload>[] subscribers;
            lock (_subscribers) { subscribers = _subscribers.ToArray(); }
            foreach (var subscriber in subscribers)
            {
                subscriber(payload);
            }
        }
    }
}
