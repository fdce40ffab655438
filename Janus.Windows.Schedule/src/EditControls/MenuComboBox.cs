/*
 * Draws a combo-box look-alike that keeps a selected index into a plain object array and, on a
 * left click, lists every item in a popup context menu instead of a drop-down list. Painting reads
 * _mouseIn and _dropDownPressed, which the mouse handlers change through properties that repaint
 * only on a real change. Choosing a menu entry sets SelectedIndex, which raises
 * SelectedIndexChanged and repaints; setting Items only clamps the index and raises no event.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.Schedule.EditControls
{
	internal class MenuComboBox : Control, IEditControlStyleOwner
	{
		/// <summary>
		/// Returns a shared system pen, so callers should not dispose it.
		/// </summary>
		System.Drawing.Pen IEditControlStyleOwner.FlatBorderPen
		{
			get
			{
				return SystemPens.ControlDark;
			}
		}

		void IEditControlStyleOwner.OnControlStyleChanged()
		{
			Invalidate();						
		}
		
		internal MenuComboBox() : base()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.DoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);	
			this._comboButton = new ScrollBarStyle();
		}                
		private ScrollBarStyle _comboButton;

		public ScrollBarStyle ScrollBarStyle
		{
			get
			{
				return this._comboButton;
			}
		}

		private object[] _items;

		public object[] Items
		{
			get
			{
				return _items;
			}
			set
			{
				_items = value;
				Invalidate();
				// Keeps the index inside the new array without raising SelectedIndexChanged: -1
				// becomes 0, an index past the end drops to the last item, an empty array gives
				// Length - 1 = -1, and null gives -1. For example, index 5 with a new three-item
				// array becomes 2.
				if (_selectedIndex == -1)
					_selectedIndex = 0;
				if (_items != null)
				{
					if (_selectedIndex > _items.Length - 1)
						_selectedIndex = _items.Length - 1;
				}
				else
					_selectedIndex = -1;
			}
		}

		private int _selectedIndex = -1;

		public int SelectedIndex
		{
			get { return this._selectedIndex; }
			set
			{
				// The range test checks the incoming value.
				if (value < -1 || (_items != null && value > _items.Length - 1))
					throw new ArgumentOutOfRangeException();
				// Only a real change notifies handlers and repaints; assigning the current index
				// does nothing.
				if (_selectedIndex != value)
				{
					_selectedIndex = value;
					OnSelectedIndexChanged(EventArgs.Empty);
					Invalidate();
				}
			}
		}

		private event EventHandler _selectedIndexChanged;

		public event EventHandler SelectedIndexChanged
		{
			add
			{
				this._selectedIndexChanged += value;
			}
			remove
			{
				this._selectedIndexChanged -= value;
			}
		}

		protected virtual void OnSelectedIndexChanged(EventArgs e)
		{
			if (this._selectedIndexChanged != null)
				this._selectedIndexChanged(this, e);
		}

		public object SelectedItem
		{
			get
			{
				// Index -1 means nothing is selected, so null is returned without touching _items.
				if (_selectedIndex == -1)
					return null;
				return _items[_selectedIndex];
			}
			set
			{
				// A null value clears the selection. The first item that Utilities.Compare reports
				// as equal wins, and a value that matches no item leaves the selection as it was.
				if (value == null)
				{
					SelectedIndex = -1;
				}
				else
				{
					if (_items != null)
					{
						for (int i = 0; i < _items.Length; i++)
						{
							if (Utilities.Compare(_items[i], value, null) == 0)
							{
								SelectedIndex = i;
								break;
							}
						}
					}
				}
			}
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			_comboButton.DrawEditBox(e.Graphics, ClientRectangle, _mouseIn, _dropDownPressed);			
			Rectangle rBounds = ClientRectangle;
			// The drop-down button is a 10-pixel strip at the right edge. The text area is the
			// client rectangle shrunk by 2 on each side and by 6 more on the right, so a 100x20
			// control draws its text in 90x16 at (2,2).
			Rectangle dButtonRect = new Rectangle(rBounds.Right - 10, rBounds.Top, 10, rBounds.Height);	
			_comboButton.DrawComboBoxButton(e.Graphics, dButtonRect, 1, _dropDownPressed, _mouseIn, Enabled);
			rBounds.Inflate(-2, -2);
			rBounds.Width -= 6;
			if (SelectedItem != null)
			{
				Brush br;
				if (Enabled)
					br = new SolidBrush(ForeColor);
				else
					br = new SolidBrush(SystemColors.GrayText);
				// Text is centered vertically and kept on one line, so a long item is clipped at
				// the rectangle rather than wrapped.
				StringFormat sf = new StringFormat();
				sf.LineAlignment = StringAlignment.Center;
				sf.FormatFlags = StringFormatFlags.NoWrap;
				e.Graphics.DrawString(this.SelectedItem.ToString(), this.Font, br, rBounds, sf);
				br.Dispose();
			}
		}

		private bool _mouseIn;

		private bool _dropDownPressed;

		private bool _readOnly;

		public bool ReadOnly
		{
			get
			{
				return this._readOnly;
			}
			set
			{
				this._readOnly = value;
				Invalidate();
			}
		}

		private bool MouseIn
		{
			get
			{
				return this._mouseIn;
			}
			set
			{
				if (this._mouseIn != value)
				{
					this._mouseIn = value;
					Invalidate();
				}
			}
		}

		private bool DropDownPressed
		{
			get
			{
				return this._dropDownPressed;
			}
			set
			{
				if (this._dropDownPressed != value)
				{
					this._dropDownPressed = value;
					Invalidate();
				}
			}
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			if (e.Button == MouseButtons.Left && !_readOnly)
			{
				// Focus moves to the next control in tab order before the menu opens, so this
				// control does not keep focus itself.
				Control c = GetNextControl(this, true);
				if (c != null)
					c.Focus();
				if (_items != null)
				{

					ContextMenu ctmnu = new ContextMenu();
					for (int i = 0; i < _items.Length; i++)
					{
						// Entries are added in item order, so each MenuItem.Index equals its
						// item's array index, which mnuItm_Click relies on. ToString is called on
						// every item, so a null entry throws here.
						MenuItem mnuItm = new MenuItem(this._items[i].ToString(), new EventHandler(this.mnuItm_Click));
						if (i == this._selectedIndex)
							mnuItm.Checked = true;
						ctmnu.MenuItems.Add(mnuItm);
					}
					// The menu opens just below the control's bottom-left corner.
					ctmnu.Show(this, new System.Drawing.Point(0, this.Height));
				}
			}
		}

		private void mnuItm_Click(object sender, EventArgs e)
		{
			this.SelectedIndex = ((MenuItem)sender).Index;
		}

		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			// While the left button is held, the pressed look follows whether the pointer is still
			// over the control; with no button held, the hover state is tracked instead.
			if (e.Button == MouseButtons.Left)
			{
				DropDownPressed = ClientRectangle.Contains(e.X, e.Y);
			}
			else if (e.Button == 0)
			{
				MouseIn = ClientRectangle.Contains(e.X, e.Y);
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			// Releasing any button clears the pressed look; the selection itself changes only
			// through the menu.
			if (_dropDownPressed)
			{								
				DropDownPressed = false;
			}
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			MouseIn = false;
		}
	}
}
