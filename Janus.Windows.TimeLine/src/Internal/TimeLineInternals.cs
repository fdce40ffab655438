/*
 * Holds internal helpers for the TimeLine. HoverTracker is a disposable with an empty body.
 * TimeLineComparer orders RowNode records by group field values, then by start time, then by
 * collection index. TimelinePopupArrow is a small button that tracks pressed and hover state,
 * invalidates its owner when either changes, and draws through a ScrollBarStyle.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Data;
using Janus.Windows.TimeLine;

namespace Janus.Windows.TimeLine.Internal
{
	/// <summary>
	/// Tracks the item under the mouse for the TimeLine. The TimeLine holds one in hoverTracker and
	/// releases it on Dispose; nothing creates one, so Dispose is all it is asked for.
	/// </summary>
	internal class HoverTracker : IDisposable
	{
		public void Dispose()
		{
		}
	}

	internal class TimeLineComparer : IComparer 
	{
		TimeLine tl=null;
		TimeLineGroupCollection groups=null;
		
		internal TimeLineComparer(TimeLine timeLine)
		{
			if(timeLine==null)
				throw new ArgumentNullException();
			this.tl=timeLine;
			// This constructor takes the TimeLine's own group collection; the other one accepts
			// any collection, including null.
			this.groups=timeLine.Groups;
		}

		internal TimeLineComparer(TimeLine timeLine, TimeLineGroupCollection groups)
		{
			if(timeLine==null)
				throw new ArgumentNullException();
			this.tl=timeLine;
			this.groups=groups;
		}

        /// <summary>
        /// Non-null arguments must be RowNode instances; their Record items are compared. A null
        /// argument takes part with null values.
        /// </summary>
        public int Compare(Object x, Object y)
        {
            TimeLineItem tmpcell = null;
            if (x != null)
            {
                tmpcell = ((RowNode)x).Record;
            }
            TimeLineItem tmpcell1 = null;
            if (y != null)
            {
                tmpcell1 = ((RowNode)y).Record;
            }
            object x1 = null;
            object y1 = null;

            int result = 0;
            if (this.groups != null)
            {
                // Groups are compared in collection order, and the first one that differs decides
                // the result. A descending group negates it, so a result of 1 becomes -1.
                foreach (TimeLineGroup tlGroup in this.groups)
                {
                    TimeLineField field = tlGroup.Field;

                    if (tmpcell != null)
                        x1 = tmpcell.GetValue(field);
                    else
                        x1 = null;

                    if (tmpcell1 != null)
                        y1 = tmpcell1.GetValue(field);
                    else
                        y1 = null;

                    // Fields that compare by text compare their formatted values instead of their
                    // raw values.
                    if (field.CompareTarget == FieldCompareTarget.Text)
                    {
                        if (x1 != null)
                            x1 = this.tl.GetItemFieldFormattedValue(x1, field);

                        if (y1 != null)
                            y1 = this.tl.GetItemFieldFormattedValue(y1, field);
                    }
                    // Values are compared within the group's GroupInterval.
                    result = Utilities.CompareByInterval(x1, y1, null, tlGroup.GroupInterval);
                    if (result != 0)
                    {
                        if (tlGroup.SortOrder == SortOrder.Descending)
                            return -result;
                        return result;
                    }
                }
            }            
            // When no group decides, or groups is null, the items are compared by StartTime.
            if (tmpcell != null)
                x1 = tmpcell.StartTime;
            else
                x1 = null;
            if (tmpcell1 != null)
                y1 = tmpcell1.StartTime;
            else
                y1 = null;

            result = Utilities.Compare(x1, y1, null);
            if (result != 0)
                return result;

            // Rows with equal start times fall back to their index in the collection so their order is stable; if either item
            // is null the start time result is returned.
            if (tmpcell != null && tmpcell1 != null)
            {
                // For example, two items equal on every group and on start time, at indices 3 and
                // 5, compare as negative, so index 3 sorts first.
                int xDate = tmpcell.indexInCollection;
                int yDate = tmpcell1.indexInCollection;

                return xDate.CompareTo(yDate);
            }

            // This line is only reached when the start-time result is zero, so it returns 0.
            return result;
        }

	}
}

namespace Janus.Windows.TimeLine
{
	internal class TimelinePopupArrow
	{
		/// <summary>
		/// A nonzero direction makes Draw paint an arrow glyph over the button.
		/// </summary>
		private int arrowDirection;
		private System.Windows.Forms.Control owner=null;
		public Rectangle bounds;
		private bool mousePressed;
		private bool mouseOver;
		private bool fixedHeight=true;
		internal int pressedArrowHeight=0;

		public TimelinePopupArrow(System.Windows.Forms.Control owner, int arrowDirection)
		{
			if(owner==null)
				throw new ArgumentNullException();

			this.owner=owner;
			this.arrowDirection=arrowDirection;
		}

		/// <summary>
		/// A zero-width bounds counts as hidden: no invalidation happens, and Contains reports
		/// false.
		/// </summary>
		private void OnPropertyChange() 
		{
			if((owner!=null) && (bounds.Width > 0))
				owner.Invalidate(bounds);
		}

		public bool Pressed 
		{
			get 
			{
				return this.mousePressed;
			}
			set 
			{
				// The owner is invalidated only when the value actually changes.
				if (this.mousePressed != value) 
				{
					this.mousePressed = value;
					OnPropertyChange();
				}
			}
		}

		public bool MouseOver 
		{
			get 
			{
				return this.mouseOver;
			}
			set 
			{
				if (this.mouseOver != value) 
				{
					this.mouseOver = value;
					OnPropertyChange();
				}
			}
		}

		public bool FixedHeight 
		{
			get 
			{
				return this.fixedHeight;
			}
			set 
			{
				this.fixedHeight = value;
			}
		}

		public void Draw(Graphics g, ScrollBarStyle sbStyle, bool isRtl)
		{
			sbStyle.DrawButton(g, bounds, this.mouseOver, this.mousePressed);
			if (arrowDirection != 0)            
			{
                Rectangle drawingBounds = this.bounds;
                // A nonzero pressedArrowHeight replaces only the glyph's height and keeps its top.
                // The button background still uses the full bounds.
                if(pressedArrowHeight!=0)
                    drawingBounds.Height =  pressedArrowHeight;

                sbStyle.DrawScrollButton(g, drawingBounds, arrowDirection, this.mousePressed, this.mouseOver, this.owner == null || this.owner.Enabled);
			}
		}

		public void DrawLabel(Graphics g, string text, System.Drawing.Font font, ScrollBarStyle sbStyle, bool isRtl)
		{
			// The label is centered in the rectangle that DrawButton returns, not in the raw
			// bounds.
			Rectangle bkgBounds = sbStyle.DrawButton(g, bounds, this.mouseOver, this.mousePressed);
			StringFormat formatStyle=new StringFormat();

			formatStyle.Alignment = StringAlignment.Center;
			formatStyle.LineAlignment = StringAlignment.Center;
			formatStyle.FormatFlags = StringFormatFlags.NoClip;

			if(isRtl)
				formatStyle.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

			g.DrawString(text, font, sbStyle.ControlTextBrush, bkgBounds, formatStyle);
		}

		public bool Contains(int x, int y) 
		{
			// A zero-width arrow never reports a hit, even at its own location.
			if (this.bounds.Width == 0)
				return false;
			
			return this.bounds.Contains(x, y);
		}
	}
}
