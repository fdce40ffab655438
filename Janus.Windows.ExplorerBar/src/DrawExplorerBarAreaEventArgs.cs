using System;
using System.Drawing;
using Janus.Windows.Common;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Indicates the arguments for a <see cref="ExplorerBar.DrawExplorerBarArea"/> event of a <see cref="ExplorerBar"/> object.
	/// </summary>
    public class DrawExplorerBarAreaEventArgs : EventArgs
    {
        private object itemDrawn; // @ owner = ExplorerBarGroup or ExplorerBarItem
        private ExplorerBarArea context;
        private ExplorerBar explorer = null;
        private Graphics graphics = null;
        private Rectangle bounds = Rectangle.Empty;
        private Brush backBrush = null;
        private Brush foreBrush = null;
        private Color backColor = Color.Empty;
        private Color foreColor = Color.Empty;
        private bool handled = false;

        /// <summary>
        /// Only the explorer creates these arguments. itemDrawn must be an ExplorerBarItem for the
        /// Items area and a group for the group areas, or Item and Group return null.
        /// </summary>
        internal DrawExplorerBarAreaEventArgs(Graphics g, ExplorerBar explorer, ExplorerBarArea area, Rectangle rect, object itemDrawn)
        {
            this.graphics = g;
            this.context = area;
            this.bounds = rect;
            this.itemDrawn = itemDrawn;
            this.explorer = explorer;
        }

		/// <summary>
		/// Gets the <see cref="Graphics"/> object used for drawing.
		/// </summary>
        public Graphics Graphics { get { return graphics; } }

		/// <summary>
		/// Gets the <see cref="Rectangle"/> whose contents will be drawn.
		/// </summary>
        public Rectangle Bounds { get { return bounds; } }

		/// <summary>
		/// Gets the <see cref="ExplorerBarGroup"/> associated to this event if any.
		/// </summary>
        public ExplorerBarGroup Group { get { return context == ExplorerBarArea.Background ? null : (context == ExplorerBarArea.Items ? Item.Group : itemDrawn as ExplorerBarGroup); } }

		/// <summary>
		/// Gets the <see cref="ExplorerBarItem"/> associated to this event if any.
		/// </summary>
        public ExplorerBarItem Item { get { return context == ExplorerBarArea.Items ? itemDrawn as ExplorerBarItem : null; } }
    
		/// <summary>
		/// Invokes the default painting code associated to this event.
		/// </summary>
        public void PaintBackground()
        {
            // The cast to ExplorerArea keeps the numeric value, so ExplorerBarArea and
            // ExplorerArea must keep matching values. This runs the default drawing whatever
            // Handled says.
            this.explorer.DrawSurfaceArea(graphics, (ExplorerArea)context, itemDrawn);
        }

		/// <summary>
		/// Gets the <see cref="Brush"/> object used for drawing the background of the item.
		/// </summary>
        public Brush BackBrush
        {
            get
            {
                // The brush is requested once and reused by every later read of this property.
                if (backBrush == null)
                {
                    backBrush = this.explorer.GetBackgroundBrush((ExplorerArea)context, itemDrawn);
                }
                return backBrush;
            }
        }

		/// <summary>
		/// Gets the <see cref="Brush"/> object used for drawing the foreground for the item.
		/// </summary>
        public Brush ForeBrush
        {
            get
            {
                // The Background and Items areas have no foreground brush. Null is returned here
                // without asking the explorer and without caching.
                if (context == ExplorerBarArea.Background || context == ExplorerBarArea.Items)
                {
                    return null;
                }
                // The brush is fetched once on first read and reused for the life of these
                // arguments.
                if (foreBrush == null)
                {
                    foreBrush = explorer.GetForeColorBrush((ExplorerArea)context, itemDrawn);
                }
                return foreBrush;
            }
        }

		/// <summary>
		/// Gets the background color for the item.
		/// </summary>
        public Color BackColor
        {
            get
            {
                // Color.Empty marks "not yet fetched". If the explorer itself returns Color.Empty,
                // nothing is cached and the explorer is asked again on every read.
                if (backColor == Color.Empty)
                    backColor = this.explorer.GetBackgroundColor((ExplorerArea)context, itemDrawn);
                return backColor;
            }
        }

		/// <summary>
		/// Gets the foreground color for the item.
		/// </summary>
        public Color ForeColor
        {
            get
            {
                // Same lazy fetch as BackColor, with the same rule for an Empty result.
                if (foreColor == Color.Empty)
                    foreColor = this.explorer.GetForeColor((ExplorerArea)context, itemDrawn);
                return foreColor;
            }
        }

		/// <summary>
		/// Gets the <see cref="ExplorerBarArea"/> that is drawn.
		/// </summary>
        public ExplorerBarArea ExplorerBarArea { get { return context; } }

		/// <summary>
		/// Gets or sets whether the drawing has been performed in the event handler. If true, the default drawing action will be canceled.
		/// </summary>
        public bool Handled { get { return handled; } set { handled = value; } }
    }
}
