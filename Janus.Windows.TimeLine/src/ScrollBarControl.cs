using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// The TimeLine's scroll bars (written from ScrollableBase's calls): a Windows Forms scroll bar
	/// of the given direction; the horizontal one can show a find-previous and a find-next button
	/// at its ends (ShowFindButtons), which raise ScrollFindPrevious and ScrollFindNext.
	/// ScrollStarted is raised when the user begins a scroll.
	/// </summary>
	internal class ScrollBarControl : Control
	{
		private ScrollBar bar;
		private Button findPrevious;
		private Button findNext;
		private bool showFindButtons;
		private bool scrolling;
		private ScrollBarStyle appearance;

		internal event ScrollEventHandler Scroll;
		internal event EventHandler ValueChanged;
		internal event EventHandler ScrollStarted;
		internal event EventHandler ScrollFindPrevious;
		internal event EventHandler ScrollFindNext;

		internal ScrollBarControl(ScrollBarType type)
		{
			if (type == ScrollBarType.Vertical)
			{
				this.bar = new VScrollBar();
				this.Width = SystemInformation.VerticalScrollBarWidth;
			}
			else
			{
				this.bar = new HScrollBar();
				this.Height = SystemInformation.HorizontalScrollBarHeight;
			}
			this.bar.TabStop = false;
			this.bar.Scroll += new ScrollEventHandler(this.bar_Scroll);
			this.bar.ValueChanged += new EventHandler(this.bar_ValueChanged);
			this.Controls.Add(this.bar);
			this.findPrevious = this.CreateFindButton("<", new EventHandler(this.findPrevious_Click));
			this.findNext = this.CreateFindButton(">", new EventHandler(this.findNext_Click));
			this.LayoutParts();
		}

		private Button CreateFindButton(string text, EventHandler click)
		{
			Button button = new Button();
			button.Text = text;
			button.TabStop = false;
			button.FlatStyle = FlatStyle.Flat;
			button.Visible = false;
			button.Click += click;
			this.Controls.Add(button);
			return button;
		}

		internal ScrollBarStyle Appearance
		{
			get { return this.appearance; }
			set
			{
				this.appearance = value;
				if (value != null)
					this.BackColor = value.ControlColor;
			}
		}

		internal bool ShowFindButtons
		{
			get { return this.showFindButtons; }
			set
			{
				this.showFindButtons = value;
				this.LayoutParts();
			}
		}

		internal bool FindButtonsEnabled
		{
			get { return this.findPrevious.Enabled; }
			set
			{
				this.findPrevious.Enabled = value;
				this.findNext.Enabled = value;
			}
		}

		internal int Minimum
		{
			get { return this.bar.Minimum; }
			set { this.bar.Minimum = value; }
		}

		internal int Maximum
		{
			get { return this.bar.Maximum; }
			set { this.bar.Maximum = value; }
		}

		internal int LargeChange
		{
			get { return this.bar.LargeChange; }
			set { this.bar.LargeChange = value; }
		}

		internal int SmallChange
		{
			get { return this.bar.SmallChange; }
			set { this.bar.SmallChange = value; }
		}

		/// <summary>
		/// A value outside Minimum..Maximum - LargeChange + 1 is moved to the nearest end, as the
		/// mouse wheel and the find buttons may ask for one.
		/// </summary>
		internal int Value
		{
			get { return this.bar.Value; }
			set
			{
				int max = Math.Max(this.bar.Minimum, this.bar.Maximum - this.bar.LargeChange + 1);
				this.bar.Value = Math.Max(this.bar.Minimum, Math.Min(max, value));
			}
		}

		protected override void OnResize(EventArgs e)
		{
			base.OnResize(e);
			this.LayoutParts();
		}

		private void LayoutParts()
		{
			// The constructor sets the width or height before the find buttons exist; they are
			// laid out at its end.
			if (this.findPrevious == null)
				return;
			Rectangle r = this.ClientRectangle;
			bool buttons = this.showFindButtons && this.bar is HScrollBar;
			this.findPrevious.Visible = buttons;
			this.findNext.Visible = buttons;
			if (buttons)
			{
				int w = Math.Min(r.Height, r.Width / 3);
				this.findPrevious.Bounds = new Rectangle(r.Left, r.Top, w, r.Height);
				this.findNext.Bounds = new Rectangle(r.Right - w, r.Top, w, r.Height);
				r.Inflate(-w, 0);
			}
			this.bar.Bounds = r;
		}

		private void bar_Scroll(object sender, ScrollEventArgs e)
		{
			if (!this.scrolling && e.Type != ScrollEventType.EndScroll)
			{
				this.scrolling = true;
				if (this.ScrollStarted != null)
					this.ScrollStarted(this, EventArgs.Empty);
			}
			if (e.Type == ScrollEventType.EndScroll)
				this.scrolling = false;
			if (this.Scroll != null)
				this.Scroll(this, e);
		}

		private void bar_ValueChanged(object sender, EventArgs e)
		{
			if (this.ValueChanged != null)
				this.ValueChanged(this, e);
		}

		private void findPrevious_Click(object sender, EventArgs e)
		{
			if (this.ScrollFindPrevious != null)
				this.ScrollFindPrevious(this, e);
		}

		private void findNext_Click(object sender, EventArgs e)
		{
			if (this.ScrollFindNext != null)
				this.ScrollFindNext(this, e);
		}
	}
}
