/*
 * Declares a two-method interface and a COM+ serviced component that implements both methods with
 * empty bodies.
 */
using System.EnterpriseServices;

namespace EventClassLib
{
    public interface IMySink
    {
        void OnEvent1();
        void OnEvent2();
    }

    public class MyEventClass : ServicedComponent, IMySink
    {
        /// <summary>
        /// Both methods return at once and have no effect.
        /// </summary>
        public void OnEvent1()
        {
        }
        public void OnEvent2()
        {
        }
    }
}
