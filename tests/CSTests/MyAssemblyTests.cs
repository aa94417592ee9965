using System;
using System.Reflection;
using System.Runtime.Remoting;
using System.Runtime.Remoting.Proxies;
using MyAssembly;
using Xunit;

public class MyAssemblyTests
{
    [Fact]
    public void MyComponentShowsItsMessages()
    {
        MyComponent component = null;
        var boxes = MessageBoxes.Read(() => { component = new MyComponent(); component.ShowMessage(); });
        Assert.Equal(new[] { "|MyComponent.MyComponent", "|MyComponent.ShowMessage" }, boxes);
        // Its finalizer shows a box too, which no one would close when the runner ends. Mono hands
        // out a serviced component behind a proxy, so the finalizer is the unwrapped object's.
        RealProxy proxy = RemotingServices.GetRealProxy(component);
        GC.SuppressFinalize(typeof(RealProxy).GetMethod("GetUnwrappedServer", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(proxy, null));
    }

    [Fact]
    public void MySubscriberShowsEachEvent()
    {
        IMySink subscriber = new MySubscriber();
        var boxes = MessageBoxes.Read(() => { subscriber.OnEvent1(); subscriber.OnEvent2(); });
        Assert.Equal(new[] { "|MySubscriber.OnEvent1", "|MySubscriber.OnEvent2" }, boxes);
    }

    [Fact]
    public void DirectCallOnTheEventClassThrows()
    {
        IMySink eventClass = new MyEventClass();
        Assert.Throws<NotImplementedException>(() => eventClass.OnEvent1());
        Assert.Throws<NotImplementedException>(() => eventClass.OnEvent2());
    }
}
