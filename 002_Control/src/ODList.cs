/*
 * Owner-drawn list box that paints each row as an optional image followed by text, with a height
 * chosen per row. The constructor and CreateItemCollection share m_Items, so the base ListBox and
 * the Items property work on the same ODItems collection. OnMeasureItem and OnDrawItem each raise
 * the list's own event, then read the ODItem at the row index.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Control
{
	public class ODList : ListBox
	{
		// Events

		public virtual event DrawItemEventHandler DrawItem
		{
			add { DrawItemEvent += value; }
			remove { DrawItemEvent -= value; }
		}

		public delegate void DrawItemEventHandler(object sender, DrawItemEventArgs e);

		public virtual event MeasureItemEventHandler MeasureItem
		{
			add { MeasureItemEvent += value; }
			remove { MeasureItemEvent -= value; }
		}

		public delegate void MeasureItemEventHandler(object sender, MeasureItemEventArgs e);

		// Fields

		private MeasureItemEventHandler MeasureItemEvent;
		private DrawItemEventHandler DrawItemEvent;
		private ODItems m_Items;

		// Constructors

		public ODList() : base()
		{
			// Mono's ListBox constructor already asked CreateItemCollection for the collection.
			if (m_Items == null)
				m_Items = new ODItems(this);
			// OwnerDrawVariable makes the control call OnMeasureItem for each item, so rows can
			// differ in height.
			this.DrawMode = DrawMode.OwnerDrawVariable;
		}

		// Properties

		public ODItems Items => m_Items;

		// Methods

		protected override ListBox.ObjectCollection CreateItemCollection()
		{
			if (m_Items == null)
				m_Items = new ODItems(this);
			return m_Items;
		}

		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			int imageWidth = 0;
			try
			{
				base.OnDrawItem(e);
				// Handlers run before the painting below, which fills the whole row, so anything
				// they draw inside the bounds is covered.
				DrawItemEvent?.Invoke(this, e);
				// A negative index means there is no item to draw.
				if (e.Index < 0)
					return;

				// draw white background
				e.Graphics.FillRectangle(Brushes.White, e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height);

				// Paint the item's Image on the left side
				Image image = ((ODItem)m_Items[e.Index]).Image;
				if (image != null)
				{
					TextureBrush textureBrush = new TextureBrush(image);
					// The texture starts at the row's image cell, not at the list's corner.
					textureBrush.TranslateTransform(e.Bounds.Left + 2, e.Bounds.Top);
					imageWidth = image.Width;
					e.Graphics.FillRectangle(textureBrush, e.Bounds.Left + 2, e.Bounds.Top, imageWidth, image.Height);
					textureBrush.Dispose();
				}

				// The half-transparent blue is drawn after the image, so a selected row tints both
				// image and background.
				if ((e.State & DrawItemState.Selected) == DrawItemState.Selected)
				{
					using (Brush selBrush = new SolidBrush(Color.FromArgb(128, Color.Blue)))
						e.Graphics.FillRectangle(selBrush, e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height);
					e.Graphics.DrawRectangle(SystemPens.WindowText, e.Bounds);
				}
				else
				{
					e.Graphics.DrawRectangle(Pens.White, e.Bounds);
				}

				string text = ((ODItem)m_Items[e.Index]).UserObject.ToString();
				// Text starts 4 pixels right of the image, so a 16-pixel-wide image puts it at
				// Left + 20.
				e.Graphics.DrawString(text, this.Font, Brushes.Black, e.Bounds.X + imageWidth + 4, e.Bounds.Y);
			}
			catch (Exception)
			{
				// drawing errors are ignored
			}
		}

		protected override void OnMeasureItem(MeasureItemEventArgs e)
		{
			try
			{
				base.OnMeasureItem(e);
				MeasureItemEvent?.Invoke(this, e);
				if (m_Items.Count == 0)
					return;

				string text = ((ODItem)m_Items[e.Index]).UserObject.ToString();
				SizeF textSize = e.Graphics.MeasureString(text, this.Font);
				int itemHeight = ((ODItem)m_Items[e.Index]).ItemHeight;

				// The row takes the larger of the item's height and the rounded text height:
				// height 13 with 15.4-pixel text gives 15.
				if (itemHeight > textSize.Height)
					e.ItemHeight = itemHeight;
				else
					e.ItemHeight = (int)Math.Round(textSize.Height);
			}
			catch (Exception)
			{
				// measuring errors are ignored
			}
		}
	}
}
