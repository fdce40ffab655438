/*
 * Scrolls a FilterRow editor inside a clipping Panel by moving the editor to negative coordinates,
 * using the custom scroll bars inherited from ScrollableBase. Size changes of the editor or of the
 * inner client area go through VerifyScroll, which shows or hides each bar and sets its range.
 * Scroll notifications from the base arrive in OnScrollBarScroll and are applied by SetScrollH and
 * SetScrollV, which also update the cached offsets. Focus changes inside the editor, and
 * SetSelectedFilter, scroll the relevant control into view. The filter and value accessors pass
 * through to the editor, and its change events are re-raised with this panel as sender.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace Janus.Windows.TimeLine.Design
{
	/// <summary>
	/// Hosts a filter editor (FilterRow) inside a clipping panel and scrolls it by moving the editor to negative
	/// offsets. The editor's 2,4 start offset forms the margin that PanelBounds and SetScrollH and
	/// SetScrollV add back.
	/// </summary>
	internal class ScrollablePanel : ScrollableBase
	{
		/// <summary>
		/// After InitControl places it at 2,4, the editor's Left and Top change in this class only
		/// through SetScrollH and SetScrollV.
		/// </summary>
		private FilterRow pnlControl;
		/// <summary>
		/// Clipping viewport that OnClientResize sizes to the inner client rectangle; the editor is
		/// its only child.
		/// </summary>
		private Panel pnlScrolling;
		private EventHandler SelectedFilterChangedEvent;
		private EventHandler ChangedEvent;
		/// <summary>
		/// Last offsets applied, read back from the scroll bar after each assignment so they match
		/// what the bar accepted; VerifyScroll and ScrollToControl start from them.
		/// </summary>
		private int HorizontalScrollBarValue = 0;
		private int VerticalScrollBarValue = 0;

		public ScrollablePanel()
		{
			// Repaints the whole control on every resize so the border drawn in OnPaint follows
			// the new size.
			SetStyle(ControlStyles.ResizeRedraw, true);
			this.InitControl();
		}

		private void InitControl()
		{
			this.pnlScrolling = new System.Windows.Forms.Panel();
			this.pnlControl = new FilterRow();

			// Scrolling
			this.pnlControl.Location = new System.Drawing.Point(2, 4);
			// Editor resizes recompute the bars, filter events are forwarded, and a change of
			// active control scrolls that control into view.
			this.pnlControl.Resize += new EventHandler(pnlControl_Resize);
			this.pnlControl.SelectedFilterConditionChanged += new EventHandler(pnlControl_SelectedFilterChanged);
			this.pnlControl.FilterChanged += new EventHandler(pnlControl_Changed);
			this.pnlControl.ActiveControlChanged += new EventHandler(pnlControl_FocusedControlChanged);
			// pnlScrolling is added before ThemedAreas is set below, because that setter re-runs
			// the base layout, which can call OnClientResize to size pnlScrolling.
			this.pnlScrolling.Controls.Add(this.pnlControl);
			this.Controls.Add(this.pnlScrolling);
			
			// With no themed areas, the base class measures and draws the border from
			// GetBorderAppearance instead of theme rendering.
			this.ThemedAreas = ThemedArea.None;
			ScrollBarStyle.ButtonAppearance = Appearance.Light3D;
		}

		private void pnlControl_FocusedControlChanged(object sender, EventArgs e)
		{
			Control ctrl = pnlControl.GetActiveControl();
			this.EnsureVisible(ctrl);
		}

		private void EnsureVisible(Control ctrl)
		{
			this.ScrollToControl(ctrl);
		}

		private void pnlControl_SelectedFilterChanged(object sender, EventArgs e)
		{
			OnSelectedFilterChanged(e);
		}

		/// <summary>
		/// Computes where the control would have to sit in the viewport to be fully visible, then
		/// shifts each scroll offset by the distance between its current and desired positions; a
		/// null control does nothing, and a non-null one must have a Parent.
		/// </summary>
		private void ScrollToControl(Control ctrl)
		{
			if (ctrl != null)
			{
				Rectangle bounds = ctrl.Bounds;
				// Text boxes are grown by 3 pixels left and right and 2 pixels top and bottom, so
				// the space around them also comes into view.
				if (ctrl is System.Windows.Forms.TextBox)
				{
					bounds.Inflate(3, 2);
				}
				Point location = bounds.Location;
				// The control can be nested at any depth inside the editor, so its location goes
				// through screen coordinates into viewport coordinates.
				location = ctrl.Parent.PointToScreen(location);
				location = this.pnlScrolling.PointToClient(location);
				bounds.Location = location;
				Point position = bounds.Location;
				// The target slides left until its right edge meets the viewport's right edge; the
				// clamp to 0 below then wins when the control is wider than the viewport, so its
				// left edge stays visible.
				if (bounds.Right > this.pnlScrolling.ClientRectangle.Right)
				{
					position.X = this.pnlScrolling.ClientRectangle.Right - bounds.Width;
				}
				if (position.X < 0)
				{
					position.X = 0;
				}

				if (bounds.Bottom > this.pnlScrolling.ClientRectangle.Bottom)
				{
					position.Y = this.pnlScrolling.ClientRectangle.Bottom - bounds.Height;
				}
				if (position.Y < 0)
				{
					position.Y = 0;
				}
				// Example: viewport 200 wide, offset 0, control at x=250 and 40 wide; position.X
				// becomes 160, so the offset becomes 90. The editor moves to Left -88 and the
				// control lands at 160. A control at x=-30 gives position 0 and lowers the offset
				// by 30.
				this.SetScrollH(this.HorizontalFlowLayoutX + (bounds.X - position.X));
				this.SetScrollV(VerticalFlowLayoutY + (bounds.Y - position.Y));
			}
		}
		

		public event System.EventHandler SelectedFilterChanged
		{
			add
			{
				SelectedFilterChangedEvent = (EventHandler)Delegate.Combine(SelectedFilterChangedEvent, value);
			}
			remove
			{
				SelectedFilterChangedEvent = (EventHandler)Delegate.Remove(SelectedFilterChangedEvent, value);
			}
		}

		/// <summary>
		/// Raised with this panel, not the editor, as sender.
		/// </summary>
		protected virtual void OnSelectedFilterChanged(EventArgs e)
		{
			if (SelectedFilterChangedEvent != null)
			{
				SelectedFilterChangedEvent(this, e);
			}
		}

		private void pnlControl_Changed(object sender, EventArgs e)
		{
			OnChanged(e);
		}

		public event System.EventHandler Changed
		{
			add
			{
				ChangedEvent = (EventHandler)Delegate.Combine(ChangedEvent, value);
			}
			remove
			{
				ChangedEvent = (EventHandler)Delegate.Remove(ChangedEvent, value);
			}
		}

		protected virtual void OnChanged(EventArgs e)
		{
			if (ChangedEvent != null)
			{
				ChangedEvent(this, e);
			}
		}

		private void pnlControl_Resize(object sender, EventArgs e)
		{
			this.VerifyScroll();
		}

		protected override void OnClientResize()
		{
			base.OnClientResize();
			// The base constructor calls PerformMetrics before this class's constructor body runs
			// InitControl, so this override can be reached while pnlScrolling is still null.
			if (this.pnlScrolling != null)
			{
				this.pnlScrolling.Bounds = ClientRectangle;
			}
			this.VerifyScroll();
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			this.DrawBorder(e.Graphics, this.ClientRectangle, null, GetBorderAppearance());
		}

		/// <summary>
		/// Content size including the 2,4 margin on every side, moved to the origin: an editor of
		/// 300x100 gives 304x108 at 0,0.
		/// </summary>
		private Rectangle PanelBounds
		{
			get
			{
				if (this.pnlControl == null)
				{
					return Rectangle.Empty;
				}
				Rectangle bounds = this.pnlControl.Bounds;
				bounds.Inflate(2, 4);
				bounds.Offset(-bounds.Left, -bounds.Top);
				return bounds;
			}
		}

		/// <summary>
		/// Setting ShowHorizontalScroll or ShowVerticalScroll re-runs the base layout and can
		/// re-enter this method through OnClientResize. The re-entry stops because those setters
		/// act only when the value changes. When content fits, the offset is reset to 0 before the
		/// bar is hidden, so the editor returns to its margin position.
		/// </summary>
		private void VerifyScroll()
		{
			if (this.pnlControl == null)
			{
				return;
			}
			Rectangle panelBounds = this.PanelBounds;
			Rectangle clientRectangle = ClientRectangle;
			if (panelBounds.Width > clientRectangle.Width)
			{
				ShowHorizontalScroll = true;
				// The range runs from 0 to the content width, with the viewport width as the page
				// size and the current offset kept.
				this.SetHorizontalBar(0, this.PanelBounds.Width, ClientRectangle.Width, HorizontalFlowLayoutX);
			}
			else
			{
				this.SetScrollH(0);
				ShowHorizontalScroll = false;
			}

			if (panelBounds.Height > ClientRectangle.Height)
			{
				base.ShowVerticalScroll = true;
				this.SetVerticalBar(0, this.PanelBounds.Height, ClientRectangle.Height, VerticalFlowLayoutY);
			}
			else
			{
				this.SetScrollV(0);
				base.ShowVerticalScroll = false;
			}
		}

		private int HorizontalFlowLayoutX
		{
			get
			{
				return HorizontalScrollBarValue;
			}
		}

		/// <summary>
		/// Left becomes 2 minus the offset: offset 0 gives Left 2, the margin, and offset 90 gives
		/// Left -88. Negative requests are raised to 0, and the cache takes whatever value the bar
		/// then reports.
		/// </summary>
		private void SetScrollH(int horizontalFlowLayoutScrollX)
		{
			if (horizontalFlowLayoutScrollX < 0)
			{
				horizontalFlowLayoutScrollX = 0;
			}
			this.HScroll.Value = horizontalFlowLayoutScrollX;
			HorizontalScrollBarValue = this.HScroll.Value;
			(this.pnlControl).Left = -(HorizontalScrollBarValue - 2);
		}
		
		private int VerticalFlowLayoutY
		{
			get
			{
				return this.VerticalScrollBarValue;
			}
		}

		private void SetScrollV(int verticalFlowLayoutScrollY)
		{
			if (verticalFlowLayoutScrollY < 0)
			{
				verticalFlowLayoutScrollY = 0;
			}
			this.VScroll.Value = verticalFlowLayoutScrollY;
			this.VerticalScrollBarValue = this.VScroll.Value;
			(this.pnlControl).Top = -(this.VerticalScrollBarValue - 4);
		}

		/// <summary>
		/// Codes come from ScrollableBase: 7 and 8 are horizontal value change and thumb track, 0
		/// and 1 the vertical ones. Each applies the bar's current value to the editor, and any
		/// other code is ignored.
		/// </summary>
		protected override void OnScrollBarScroll(int scrollCode)
		{
			switch (scrollCode)
			{
				case 7:
				case 8:
				{
					this.SetScrollH(this.HScroll.Value);
					return;
				}
				case 0:
				case 1:
				{
					this.SetScrollV(this.VScroll.Value);
					return;
				}
			}
		}

		public TimeLineFilterCondition GetFilter()
		{
			return this.pnlControl.FilterCondition;
		}

		public void SetFilter(TimeLineFilterCondition filter)
		{
			this.pnlControl.FilterCondition = filter;
		}

		public TimeLine GetCurrentValue()
		{
			return this.pnlControl.TimeLine;
		}

		public void SetCurrentValue(TimeLine currentValue)
		{
			this.pnlControl.TimeLine = currentValue;
		}

		public TimeLineFilterCondition GetSelectedFilter()
		{
			return this.pnlControl.SelectedFilterCondition;
		}

		/// <summary>
		/// FindFilterRow can return null, and then only the selection changes, without scrolling.
		/// </summary>
		public void SetSelectedFilter(TimeLineFilterCondition filter)
		{
			this.pnlControl.SelectedFilterCondition = filter;
			Control pnl = this.pnlControl.FindFilterRow(filter);
			if (pnl != null)
			{
				EnsureVisible(pnl);
			}
		}
	}
}
