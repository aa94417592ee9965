// Example that stands in for COM+, which these machines lack, and does its part and no more: it
// activates MyComponent (005), and as a publisher it raises OnEvent1 and OnEvent2 on each event
// class (005, 006, 007), each call delivered to the subscribers of that event class's IMySink.
// Only 005's MySubscriber subscribes; 006's and 007's event classes have no subscriber here.
using System;
using System.EnterpriseServices;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;

namespace ComPlusExample
{
    // What COM+ hands a publisher that creates an event class: calls on its sink interface go to
    // each subscriber, and the event class's own methods never run.
    class EventClass<TSink> : RealProxy
    {
        private readonly TSink[] m_Subscribers;

        private EventClass(TSink[] subscribers) : base(typeof(TSink))
        {
            m_Subscribers = subscribers;
        }

        public static TSink Activate<TEventClass>(params TSink[] subscribers) where TEventClass : ServicedComponent, TSink
        {
            return (TSink)new EventClass<TSink>(subscribers).GetTransparentProxy();
        }

        public override IMessage Invoke(IMessage message)
        {
            var call = (IMethodCallMessage)message;
            Console.WriteLine("{0}.{1} to {2} subscriber(s)", typeof(TSink).FullName, call.MethodName, m_Subscribers.Length);
            foreach (TSink subscriber in m_Subscribers)
                subscriber.GetType().GetMethod(call.MethodName, (Type[])call.MethodSignature).Invoke(subscriber, call.Args);
            return new ReturnMessage(null, null, 0, call.LogicalCallContext, call);
        }
    }

    static class Program
    {
        static void Main()
        {
            new MyAssembly.MyComponent().ShowMessage();

            MyAssembly.IMySink sink = EventClass<MyAssembly.IMySink>.Activate<MyAssembly.MyEventClass>(new MyAssembly.MySubscriber());
            sink.OnEvent1();
            sink.OnEvent2();

            EventClassLibrary.IMySink librarySink = EventClass<EventClassLibrary.IMySink>.Activate<EventClassLibrary.MyEventClass>();
            librarySink.OnEvent1();
            librarySink.OnEvent2();

            EventClassLib.IMySink libSink = EventClass<EventClassLib.IMySink>.Activate<EventClassLib.MyEventClass>();
            libSink.OnEvent1();
            libSink.OnEvent2();
        }
    }
}
