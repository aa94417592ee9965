/*
 * A COM+ serviced component with just-in-time activation whose constructor, finalizer and
 * ShowMessage each show a message box, making construction, method calls and finalization visible.
 */
using System.EnterpriseServices;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace MyAssembly {
    [JustInTimeActivation]
    [ClassInterface(ClassInterfaceType.None)]
    public class MyComponent : ServicedComponent {
        public MyComponent() {
            MessageBox.Show("MyComponent.MyComponent");
        }

        ~MyComponent() {
            MessageBox.Show("MyComponent.~MyComponent");
        }

        public void ShowMessage() {
            MessageBox.Show("MyComponent.ShowMessage");
        }
    }
}
