/*
 * Implements the interface; each method shows a message box naming itself under one shared
 * caption.
 */
using System.Windows.Forms;

namespace MyServerProject
{
    public class MyServer: IMyInterface
    {
        public MyServer()
        {
        }
        public void Method1()
        {
            // Show is modal and returns only after the user closes the box.
            MessageBox.Show("Method 1", ".NET Server");
        }
        public void Method2()
        {
            MessageBox.Show("Method 2", ".NET Server");
        }
    }
}
