/*
 * COM-visible interface with a fixed GUID declaring two parameterless event methods.
 */
using System;
using System.Runtime.InteropServices;

namespace MyAssembly {
    [ComVisible(true)]
    [Guid("462188ab-f0a2-4259-b3b3-72e96da34b2a")]
    public interface IMySink {
        void OnEvent1();
        void OnEvent2();
    }
}
