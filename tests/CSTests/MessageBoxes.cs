using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

static class MessageBoxes
{
    // Runs the action on this thread while a timer reads each message box it opens as
    // "caption|text" and closes it.
    public static List<string> Read(Action action)
    {
        var seen = new List<string>();
        var timer = new Timer { Interval = 50 };
        timer.Tick += (s, e) =>
        {
            foreach (var box in Application.OpenForms.Cast<Form>().Where(f => f.GetType().Name == "MessageBoxForm").ToList())
            {
                var text = box.GetType().GetProperty("UIAMessage", BindingFlags.Instance | BindingFlags.NonPublic);
                seen.Add(box.Text + "|" + text.GetValue(box));
                box.Close();
            }
        };
        timer.Start();
        try { action(); }
        finally { timer.Dispose(); }
        return seen;
    }
}
