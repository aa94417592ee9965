/*
 * Serviced component implementing IMySink whose two methods each show a message box naming the
 * event, so every call made is visible.
 */
using System.EnterpriseServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace MyAssembly {
    [ClassInterface(ClassInterfaceType.None)]
    public class MySubscriber : ServicedComponent, IMySink {
        public void OnEvent1() {
            MessageBox.Show("MySubscriber.OnEvent1");
        }

        public void OnEvent2() {
            MessageBox.Show("MySubscriber.OnEvent2");
        }
    }
}
