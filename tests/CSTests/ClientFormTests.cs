/*
 * Shows a ClientForm and clicks each of its two method buttons, expecting each click to open
 * exactly one message box captioned ".NET Server" with text "Method 1" or "Method 2".
 */
using System.Windows.Forms;
using MyClientProject;
using Xunit;

public class ClientFormTests
{
    [Fact]
    public void EachButtonCallsItsServerMethod()
    {
        using (var form = new ClientForm())
        {
            form.Show();
            foreach (var n in new[] { "1", "2" })
            {
                var button = (Button)form.Controls["m_Method" + n + "Button"];
                Assert.Equal(new[] { ".NET Server|Method " + n }, MessageBoxes.Read(button.PerformClick));
            }
        }
    }
}
