/*
 * Declares a COM+ library application containing one serviced component, which implements a
 * two-method interface whose methods do nothing.
 */
using System.EnterpriseServices;


[assembly: ApplicationName("MyEventClass COM+ Application")]
[assembly: ApplicationActivation(ActivationOption.Library)]

namespace EventClassLibrary
{
    public interface IMySink
    {
        void OnEvent1();
        void OnEvent2();
    }

    /// <summary>
    /// Library activation means COM+ creates this component inside the calling process, not in a
    /// separate server process.
    /// </summary>
    public class MyEventClass : ServicedComponent, IMySink
    {
        public void OnEvent1()
		{
        }
        
        public void OnEvent2()
		{
        }
    }
}
