/*
 * Item collection for ODList that wraps each entry added through its own Add overloads in an
 * ODItem, storing the item's string form with an image and row height.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Control
{
	public class ODItems : ListBox.ObjectCollection
	{
		// Fields

		private ODList m_ListBox;

		// Constructors

		public ODItems(ODList ODList) : base(ODList)
		{
			m_ListBox = ODList;
		}

		// Methods

		private int AddItem(string item, Image image, int itemHeight)
		{
			// A zero height falls back to 13, the same default the shorter Add overloads pass.
			if (itemHeight == 0)
				itemHeight = 13;
			return base.Add(new ODItem(item, image, itemHeight));
		}

		public new int Add(object item)
		{
			return AddItem(item.ToString(), null, 13);
		}

		public int Add(object item, Image image)
		{
			return AddItem(item.ToString(), image, 13);
		}

		public int Add(object item, Image image, int itemHeight)
		{
			return AddItem(item.ToString(), image, itemHeight);
		}

		public int Remove(int Index)
		{
			if (Index >= 0 && Index < this.Count)
				base.RemoveAt(Index);
			return 0;
		}
	}
}
