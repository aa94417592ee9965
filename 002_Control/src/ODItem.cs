/*
 * Holds one list entry: the object whose text is shown, an optional image and a requested row
 * height, all fixed at construction.
 */
using System.Drawing;

namespace Control
{
	internal class ODItem
	{
		// Fields

		private Image m_Image;
		private int m_ItemHeight;
		private object m_UserObject;

		// Constructors

		public ODItem(object userObj, Image itemImage, int itemHeight)
		{
			m_Image = itemImage;
			m_ItemHeight = itemHeight;
			m_UserObject = userObj;
		}

		// Properties

		public object UserObject => m_UserObject;

		public Image Image => m_Image;

		public int ItemHeight => m_ItemHeight;
	}
}
