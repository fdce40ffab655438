/*
 * Shows a popup list in a window placed on screen next to a given rectangle. Drop sizes the list,
 * positions it within the virtual screen and makes it visible. UnDrop hides it and tells the owner
 * whether the drop was cancelled. The handle returned by the NativeMethods.azj call at drop is
 * kept in lp_hWndActive and passed back to the same call at undrop. WM_CANCELMODE closes the list
 * as cancelled, and a mouse-up starts a one-shot 20 ms timer that calls Utilities.b again while
 * the list is visible.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// A control that displays a popup list. This allows us to display it on top
	/// of other windows.
	/// </summary>
	internal class JNSAY : JNSAO
	{
		private			IScheduleDropDownParent  _mOwner		= null;
		private			IntPtr lp_hWndActive = IntPtr.Zero;
		private			bool m_bRestore		= false;
		private			Timer m_tmUpdate;

		internal JNSAY() : base()
		{
		}

		internal JNSAY(ThemedArea themedArea) : base()
		{
			ThemedAreas = themedArea;
			this.BorderStyle = BorderStyle.Flat;
		}

		protected override void WndProc(ref Message msg)
		{
			if (msg.Msg == 0x0215)// WM_CAPTURECHANGED
			{
				base.WndProc(ref msg);
				if (m_bRestore && msg.LParam == IntPtr.Zero && Visible)
				{
					Utilities.b(this, true);
					m_bRestore = false;
					return;
				}
			}
			else if (msg.Msg == 0x1f)// WM_CANCELMODE
			{
				// UnDrop runs before the base handler, so the owner is told of the cancel first.
				UnDrop(true);
				base.WndProc(ref msg);
				return;  
			}
			else
				base.WndProc(ref msg);
		}
		
		protected internal override void Drop(Rectangle rect, object owner, System.Collections.ArrayList users, int itemHeight)
		{
			xa				= 0;
			verticalScroll.Value = 0;

			ww				= true;
			xe				= itemHeight;

			this.a(users);
			_mOwner	= (Janus.Windows.Schedule.IScheduleDropDownParent)owner;

			lp_hWndActive		= NativeMethods.azj(Handle, IntPtr.Zero);

			NativeMethods.a(Handle, new IntPtr(-1), 0, 0, 0, 0, 0x43);

			int left = rect.Left;
			int top  = rect.Top;
			System.Drawing.Rectangle rectScreen = SystemInformation.VirtualScreen;

			this.Size 		= rect.Size;

			if(left + Width > rectScreen.Right)
				left = rectScreen.Right - Width;
			if (left < 0)
				left = 0;
			// A list that would run past the bottom flips above the rectangle. For rect.Top 900,
			// Height 200, xe 20 and a screen bottom of 1000, top becomes 680.
			if(top + Height > rectScreen.Bottom)
				top =  rect.Top - Height - xe;
			
			Location	= new Point(left, top);
			Visible = true;
		}

		protected internal override void UnDrop(bool cancel)
		{
			// ww is true only between Drop and the first UnDrop, so a repeated UnDrop returns here
			// and the owner is notified once.
			if (!ww)
				return;
			
			InternalUnDrop(cancel);

			ww = false;

			if (_mOwner == null)
				return;
			
			_mOwner.OnDropListHide(cancel);
			
			_mOwner = null;
		}
		
		internal void InternalUnDrop(bool cancel)
		{
			ww				= false;
			Hide();
			NativeMethods.azj(Handle, lp_hWndActive);
			Utilities.b(this, false);
			lp_hWndActive = IntPtr.Zero;
		}

		protected override CreateParams CreateParams
		{
			get
			{
				CreateParams cp	= base.CreateParams;
				cp.ExStyle		|= 0x00000080;
				return cp;
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp (e);
			if (Visible && ww)
			{
				m_tmUpdate = new Timer();
				m_tmUpdate.Interval = 20;
				m_tmUpdate.Tick += new EventHandler(this.OnUpdate);
				m_tmUpdate.Enabled = true;
			}
		}

		private void OnUpdate(object sender, EventArgs e)
		{
			if (Visible)
				Utilities.b(this, true);
			Timer tm = (Timer)sender;
			tm.Dispose();
			if (m_tmUpdate == tm)
				m_tmUpdate	= null;
		}
	}
}
