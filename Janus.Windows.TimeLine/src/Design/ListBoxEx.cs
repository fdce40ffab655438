/*
 * A compact drop-down selector that paints as a button with an arrow strip on the right and the
 * selected item's text. A left click opens a context menu of Items with the current one checked,
 * and choosing an entry sets SelectedIndex. Mouse movement updates hover and pressed flags that
 * feed the ScrollBarStyle drawing, and IScrollbarClient lets that style request a repaint.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.ComponentModel;
using System.Windows.Forms.ComponentModel.Com2Interop;
using Microsoft.Win32;

namespace Janus.Windows.TimeLine.Design
{
    /// <summary>
    /// Lightweight float ListBox.
    /// </summary>
    internal class ListBoxEx : Control, IScrollbarClient
    {
        ScrollBarStyle _scrollbarStyle;
        object[] _items;
        /// <summary>
        /// -1 means no selection; the Items and SelectedIndex setters keep the index within the
        /// items range.
        /// </summary>
        int _selectedIndex = -1;
        bool _popupMenuVisible = false;

        public ListBoxEx()
        {
            SetStyle(ControlStyles.DoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint |
                ControlStyles.ResizeRedraw, true);

            _scrollbarStyle = new ScrollBarStyle();
        }

        public ScrollBarStyle ScrollbarStyle
        {
            get { return _scrollbarStyle; }
        }

        System.Drawing.Pen IScrollbarClient.FlatBorderPen
        {
            get { return SystemPens.ControlDark; }
        }

        void IScrollbarClient.OnControlStyleChanged()
        {
            this.Invalidate();
        }

        public object[] Items
        {
            get { return _items; }
            // Clamps the selection to the new array without raising SelectedIndexChanged. For
            // example, index 5 with 3 items becomes 2. An empty array gives -1 (from -1 to 0, then
            // clamped to 0-1). Null gives -1.
            set
            {
                _items = value;
                this.Invalidate();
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

        public int SelectedIndex
        {
            get { return _selectedIndex; }
            set
            {
                // The range check tests the incoming value, so an out-of-range value throws
                // an exception instead of being stored.
                if (value < -1 || (_items == null ? value != -1 : value > _items.Length - 1))
                    throw new ArgumentOutOfRangeException();

                // The event and repaint happen only on a real change, after the range check has
                // passed.
                if (_selectedIndex != value)
                {
                    _selectedIndex = value;
                    OnSelectedIndexChanged(EventArgs.Empty);
                    this.Invalidate();
                }
            }
        }

        public event EventHandler SelectedIndexChanged;

        protected virtual void OnSelectedIndexChanged(EventArgs e)
        {
            if (SelectedIndexChanged != null)
                SelectedIndexChanged(this, e);
        }

        public object SelectedItem
        {
            get
            {
                // With no selection this returns null, which OnPaint treats as no text to draw.
                if (_selectedIndex == -1)
                    return null;
                return _items[_selectedIndex];
            }
            set
            {
                // Null clears the selection directly, with no event and no repaint.
                if (value == null)
                {
                    _selectedIndex = -1;
                    return;
                }
                if (_items != null)
                {
                    for (int i = 0; i < _items.Length; i++)
                    {
                        // Matches with Comparer.Default and selects the first equal item through
                        // SelectedIndex. If nothing matches, the selection is left unchanged.
                        if (Comparer.Default.Compare(_items[i], value) ==0)
                        {
                            SelectedIndex = i;
                            return;
                        }
                    }
                }
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            // Draws the button background and a 10-pixel arrow strip at the right edge, then
            // shrinks the text area. For a 100×20 client, the strip spans x 90–100 and the text
            // box is (2,2) with width 90 and height 16.
            _scrollbarStyle.DrawButton(e.Graphics, base.ClientRectangle, _vertEnabled, _vertPressed);
            Rectangle rectScrollArrow = base.ClientRectangle;
            Rectangle rect = new Rectangle(rectScrollArrow.Right - 10, rectScrollArrow.Top, 10, rectScrollArrow.Height);
            _scrollbarStyle.DrawScrollButton(e.Graphics, rect, 1, _vertPressed, _vertEnabled, base.Enabled);
            rectScrollArrow.Inflate(-2, -2);
            rectScrollArrow.Width -= 6;

            if (this.SelectedItem != null)
            {
                // A new brush is made on each paint and disposed once the text is drawn; grey text
                // is used when the control is disabled.
                Brush br;
                if (base.Enabled)
                    br = (Brush)new SolidBrush(this.ForeColor);
                else
                    br = (Brush)new SolidBrush(SystemColors.GrayText);
     
                StringFormat format = new StringFormat();
                format.LineAlignment = StringAlignment.Center;
                format.FormatFlags = StringFormatFlags.NoClip;
                e.Graphics.DrawString(this.SelectedItem.ToString(), this.Font, br, rectScrollArrow, format);
                br.Dispose();
            }
        }

        bool _focusRect = false;

        public bool ShowFocusRect
        {
            get { return _focusRect; }
            set
            {
                _focusRect = value;
                this.Invalidate();
            }
        }

        bool _vertEnabled;

        /// <summary>
        /// Hover flag passed to the drawing calls; it repaints only when the value actually
        /// changes.
        /// </summary>
        private bool VerticalEnabled
        {
            get
            {
                return _vertEnabled;
            }
            set
            {
                if (_vertEnabled != value)
                {
                    _vertEnabled = value;
                    this.Invalidate();
                }
            }
        }

        bool _vertPressed;

        /// <summary>
        /// Pressed flag passed to the drawing calls; it repaints only when the value actually
        /// changes.
        /// </summary>
        private bool VerticalPressed
        {
            get
            {
                return _vertPressed;
            }
            set
            {
                if (_vertPressed != value)
                {
                    _vertPressed = value;
                    this.Invalidate();
                }
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button == MouseButtons.Left)
            {
                // Moves focus to the next control in tab order before the menu opens.
                Control ctrlToFocus = this.GetNextControl(this, true);
                if (ctrlToFocus != null)
                    ctrlToFocus.Focus();

                if (this.Items != null)
                {
                    // The menu is rebuilt on every click, so it always reflects the current Items
                    // and selection.
                    ContextMenu popupMenu = new ContextMenu();
                    for (int i = 0; i < this.Items.Length; i++)
                    {
                        MenuItem item = new MenuItem(this.Items[i].ToString(), new EventHandler(popupMenu_Index));
                        if (i == this.SelectedIndex)
                            item.Checked = true;
                        popupMenu.MenuItems.Add(item);
                    }
                    // Opens at the control's left edge, just below it.
                    popupMenu.Show(this, new Point(0, this.Height));
                }
            }
        }

        void popupMenu_Index(object sender, System.EventArgs e)
        {
            // MenuItem.Index is the entry's position in the menu, which equals the item index
            // because entries were added in order.
            this.SelectedIndex = ((MenuItem)sender).Index;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (e.Button == MouseButtons.Left)
            {
                // While the left button is held, the pressed look follows whether the pointer is
                // still inside the control.
                this.VerticalPressed = base.ClientRectangle.Contains(e.X, e.Y);
            }
            else if (e.Button == MouseButtons.None)
            {
                // With no button held, the hover look follows the pointer.
                this.VerticalEnabled = base.ClientRectangle.Contains(e.X, e.Y);
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (this._vertPressed)
            {
                // Releasing the button always clears the pressed look.
                this.VerticalPressed = false;
            }
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            // Leaving the control clears the hover look.
            this.VerticalEnabled = false;
        }
    }
}
