/*
 * Tests Control.ODList: items added through its own Items collection reach the underlying ListBox
 * and are measured and drawn by index, and Remove returns 0 for an out-of-range index.
 */
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Xunit;

public class ODListTests
{
    [Fact]
    public void AddedItemsReachTheListBoxAndAreMeasured()
    {
        using (var form = new Form())
        {
            var list = new Control.ODList();
            var measured = new List<int>();
            var drawn = new List<int>();
            list.MeasureItem += (s, e) => measured.Add(e.Index);
            list.DrawItem += (s, e) => drawn.Add(e.Index);
            form.Controls.Add(list);
            list.Items.Add("text");
            list.Items.Add("image", new Bitmap(20, 20));
            list.Items.Add("tall", null, 32);
            // MeasureItem and DrawItem are raised only once the control has a handle, which
            // showing the form creates.
            form.Show();
            // The cast reads the base ListBox's Items rather than ODList's own collection.
            Assert.Equal(3, ((ListBox)list).Items.Count);
            // The third Add argument is the height that index 2 reports.
            Assert.Equal(32, list.GetItemHeight(2));
            Assert.Contains(2, measured);
            // Refresh repaints at once, so DrawItem has run before the check.
            list.Refresh();
            Assert.Contains(2, drawn);
        }
    }

    [Fact]
    public void RemoveIgnoresAnIndexOutOfRange()
    {
        var list = new Control.ODList();
        list.Items.Add("first");
        list.Items.Add("second");
        // Indexes 2 and -1 fall outside 0..1, so both calls return 0 and nothing is removed.
        Assert.Equal(0, list.Items.Remove(2));
        Assert.Equal(0, list.Items.Remove(-1));
        Assert.Equal(2, list.Items.Count);
        list.Items.Remove(0);
        Assert.Equal(1, ((ListBox)list).Items.Count);
    }
}
