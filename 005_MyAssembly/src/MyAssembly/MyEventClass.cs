/*
 * Serviced component with a fixed GUID that implements IMySink only as a type: its two methods
 * each throw NotImplementedException and never run any handler code themselves.
 */
using System;
using System.EnterpriseServices;
using System.Runtime.InteropServices;

namespace MyAssembly {
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("88afb899-178a-4bd4-be02-4e4f00959510")]
    public class MyEventClass : ServicedComponent, IMySink {
        /// <summary>
        /// Any direct call ends here with an exception, whose text states that calls are meant to
        /// be forwarded to subscribers.
        /// </summary>
        public void OnEvent1() {
            throw new NotImplementedException(@"Event sinks do not implement their underlying interface. Event sinks are responsible only for forwarding incoming events to subscribers. For more information, see SDK documentation, ""COM+ Events Architecture.""");
        }

        public void OnEvent2() {
            throw new NotImplementedException(@"Event sinks do not implement their underlying interface. Event sinks are responsible only for forwarding incoming events to subscribers. For more information, see SDK documentation, ""COM+ Events Architecture.""");
        }
    }
}
