/*
 * Hosts a FilterConditionPanel inside a plain Panel that fills the inner client area, and scrolls
 * it by moving the editor to negative offsets using the scroll bars from ScrollableBase. Resizes
 * of the editor or of the host call CheckScrollBarsVisibility. That method turns a bar on only
 * when the padded content is larger than the visible area, and otherwise resets that offset to
 * zero. The editor's Changed and SelectedFilterChanged events are raised again with this control
 * as sender. When the editor shows a control or a condition is forced, DoScrollToShow moves the
 * view just enough to bring that control into sight.
 */
using System;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;

namespace Janus.Windows.Schedule.EditControls
{
	/// <summary>
	/// Scrollable host for a FilterConditionPanel condition editor. Scrolling is done by moving the FilterConditionPanel inside a
	/// clipping panel and keeping _offsetX and _offsetY in step with the bar values.
	/// </summary>
	internal class ScrollableFilterConditionPanel : ScrollableBase
	{
		private FilterConditionPanel _contentControl;
		private Panel _contentPanel;
        private EventHandler selectedFilterChanged;
        private EventHandler changed;
        private int _offsetX = 0;
		private int _offsetY = 0;

		public ScrollableFilterConditionPanel() : base()
		{
            SetStyle(ControlStyles.ResizeRedraw, true);
            InitializeComponents();			
		}
		
		private void InitializeComponents()
		{
			this._contentPanel = new Panel();
			this._contentControl = new FilterConditionPanel();
            // The (2,4) location is the padding at zero scroll. SetHorizontalPos and
            // SetVerticalPos keep it as Left = 2 - offset and Top = 4 - offset, and
            // ClientRectangleContent adds the same margins.
            this._contentControl.Location = new Point(2, 4);
            this._contentControl.Resize += new EventHandler(this._contentControl_Resize);
            this._contentControl.SelectedFilterChanged += new EventHandler(this.contentControl_SelectedFilterChanged);
            this._contentControl.Changed += new EventHandler(this.contentControl_Changed);
			this._contentControl.SelectedControlShow += new EventHandler(_contentControl_SelectedControlShow);
			this._contentPanel.Controls.Add(this._contentControl);			
			this.Controls.Add(_contentPanel);
			// With no themed areas, ScrollableBase picks its border indent from the border style
			// alone.
			ThemedAreas = ThemedArea.None;
            ScrollBarStyle.ButtonAppearance = Appearance.Light3D;
		}	
		
		private void _contentControl_SelectedControlShow(object sender, EventArgs e)
		{			
			Control selectedControl = _contentControl.CurrentControl;
			ScrollToShow(selectedControl);			
		}

		private void ScrollToShow(Control selectedControl)
		{
			DoScrollToShow(selectedControl);
		}

		private void DoScrollToShow(Control selectedControl)
		{
			if (selectedControl != null)
			{
				Rectangle rcCtrl = selectedControl.Bounds;					
			
				// Adds a 3 by 2 pixel margin around a text box, so the scrolled view also shows
				// the area around its edge.
				if (selectedControl is TextBox)
					rcCtrl.Inflate(3, 2);
			
				Point location = rcCtrl.Location;
				// The bounds are converted from the control's own parent into _contentPanel
				// coordinates, because the control may be nested below the FilterConditionPanel.
				location = selectedControl.Parent.PointToScreen(location);
				location = _contentPanel.PointToClient(location);
				rcCtrl.Location = location;

				// pointScroll is where the control should end up in the viewport. It is unchanged
				// if the control already fits, has its right or bottom edge aligned with the panel
				// edge if it overflows, and is 0 if the control lies before the start. For
				// example, with offsetY 0, a 100-pixel-high panel and a control at Y 150 that is
				// 20 high, Bottom 170 > 100 gives pointScroll.Y 80.
				Point pointScroll = rcCtrl.Location;
				if (rcCtrl.Right > this._contentPanel.ClientRectangle.Right)
					pointScroll.X = this._contentPanel.ClientRectangle.Right - rcCtrl.Width;
				if (pointScroll.X < 0)
					pointScroll.X = 0;		
				
				if (rcCtrl.Bottom > this._contentPanel.ClientRectangle.Bottom)
					pointScroll.Y = this._contentPanel.ClientRectangle.Bottom - rcCtrl.Height;
				if (pointScroll.Y < 0)
					pointScroll.Y = 0;	
			
				// The difference between the current and wanted position is added to the present
				// offset. In the example above this gives 0 + (150 - 80) = 70. A control that
				// already fits yields a zero difference and no scroll, and each setter clamps a
				// negative result to 0.
				SetHorizontalPos(this._offsetX + (rcCtrl.X - pointScroll.X));					
				SetVerticalPos(this._offsetY + (rcCtrl.Y - pointScroll.Y));						
			}
		}

		public event EventHandler SelectedFilterChanged
		{
			add
			{
				this.selectedFilterChanged += value;
			}
			remove
			{
				this.selectedFilterChanged -= value;
			}
		}

		/// <exclude/>
        protected virtual void OnSelectedFilterChanged(EventArgs e)
        {
            if (this.selectedFilterChanged != null)
                this.selectedFilterChanged(this, e);
        }

        /// <summary>
        /// Raises the editor's event again so that subscribers see this control as the sender.
        /// </summary>
        private void contentControl_SelectedFilterChanged(object sender, EventArgs e)
        {
            OnSelectedFilterChanged(e);
        }

		public event EventHandler Changed
		{
			add
			{
				this.changed += value;
			}
			remove
			{
				this.changed -= value;
			}
		}

        /// <exclude/>
        protected virtual void OnChanged(EventArgs e)
        {
            if (this.changed != null)
                this.changed(this, e);
        }

        private void contentControl_Changed(object sender, EventArgs e)
        {
            OnChanged(e);
        }

		private void _contentControl_Resize(object sender, EventArgs e)
		{
			// The editor's size decides whether bars are needed, so any change in it rechecks
			// them.
			CheckScrollBarsVisibility();			
		}
		
		protected override void OnClientResize()
		{
			base.OnClientResize();
		
			// Keeps the content panel over the inner rectangle computed by ScrollableBase, which
			// already leaves out the border and any visible bar. The null check covers calls that
			// come from the base constructor before InitializeComponents has run.
			if (_contentPanel != null)
				_contentPanel.Bounds = ClientRectangle;
		
			CheckScrollBarsVisibility();			
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			// Only the border is painted, since the content panel covers the rest. Passing null
			// colour data makes DrawControlBorder use its ScrollBarStyle-based border.
			DrawControlBorder(e.Graphics, null);
		}

		private Rectangle ClientRectangleContent
		{
			get
			{
				if (_contentControl == null)
					return Rectangle.Empty;
				// Gives the editor's size plus its 2 and 4 pixel margins on each side, moved to
				// the origin: a 300x200 editor gives (0,0,304,208).
				Rectangle rectPanel = _contentControl.Bounds;				
				rectPanel.Inflate(2, 4);
				rectPanel.Offset(-rectPanel.Left, -rectPanel.Top);
				return rectPanel;
			}
		}
		
		private void CheckScrollBarsVisibility()
		{
			if (_contentControl == null)
				return;
			Rectangle rInfo = ClientRectangleContent;
			Rectangle rClient = ClientRectangle;
			// The bar's maximum is the padded content size, its large change is the visible size,
			// and the present offset is kept as its value. When the content fits, the offset is
			// reset to 0 first so nothing stays scrolled out of view. Setting
			// AllowHorizontalScrollbar or AllowVerticalScrollbar reruns the ScrollableBase layout
			// and can call OnClientResize, which comes back into this method.
			if (rInfo.Width > rClient.Width)
			{
				this.AllowHorizontalScrollbar = true;
				this.SetHScrollValues(0, ClientRectangleContent.Width, ClientRectangle.Width, this._offsetX);
			}
			else
			{
				SetHorizontalPos(0);
				this.AllowHorizontalScrollbar = false;  
			}				

			if (rInfo.Height > rClient.Height)
 			{
				this.AllowVerticalScrollbar = true;
				this.SetVScrollValues(0, ClientRectangleContent.Height, ClientRectangle.Height, this._offsetY);
			}
			else
			{
				SetVerticalPos(0);
				this.AllowVerticalScrollbar = false;
			}
		}
		
		private int HorizontalPos
		{
			get
			{
				return this._offsetX;
			}
		}

		private void SetHorizontalPos(int newValue)
		{
			if (newValue < 0)
				newValue = 0;
			// The value is read back from the bar after the assignment, so _offsetX holds what the
			// bar reports rather than the requested number.
			this.horizontalScroll.Value = newValue;
			this._offsetX = this.horizontalScroll.Value;
			this._contentControl.Left = -(this._offsetX - 2);			
		}

		private int VerticalPos
		{
			get
			{
				return this._offsetY;
			}
		}

		private void SetVerticalPos(int newValue)
		{
			if (newValue < 0)
				newValue = 0;
			this.verticalScroll.Value = newValue;
			this._offsetY = this.verticalScroll.Value;			
			this._contentControl.Top = -(this._offsetY - 4);
		}

		/// <exclude/>
		protected override void OnScrollBarScroll(int scrollCode)
		{
			// Each case applies the bar's current value again, so the editor's position and the
			// stored offset follow the bar whether it moved by a value change or by a thumb drag.
			switch (scrollCode)
			{
				case 7:
				case 8:
					SetHorizontalPos(this.horizontalScroll.Value);					
					break;
				case 0:
				case 1:
					SetVerticalPos(this.verticalScroll.Value);
					break;
			}
		}

       	
		public ScheduleFilterCondition SelectedCondition
		{
			get
			{
                return this._contentControl.SelectedCondition;
			}
			set
			{
                this._contentControl.SelectedCondition = value;
			}
		}

		

		public Schedule SelectedSchedule
		{
			get
			{
                return this._contentControl.SelectedSchedule;
			}
			set
			{
                this._contentControl.SelectedSchedule = value;
			}
		}

		public ScheduleFilterCondition OriginalSelectedCondition
		{
			get
			{
                return this._contentControl.SelectedConditionOriginal;
			}
			set
			{
                // After the condition is forced, the view scrolls to the nested panel closest to
                // it, when there is one.
                this._contentControl.ForceSelectedCondition(value);
                FilterConditionPanel child = this._contentControl.HasClosestChildFromCondition(value);
				if (child != null)
					ScrollToShow(child);
			}
		}
	}
}
