/*
 * Shows a list of ScheduleAppointmentOwner items in a borderless drop-down form and reports to its
 * IScheduleDropDownParent when the list closes. Drop loads the items and row height, and
 * ShowDropDown places the form on screen and sets isDropped. While the list is open, the mouse,
 * keys and drag-over change SelectedOwner, and topIndex follows the scroll bar. UnDrop tears the
 * form down and passes a cancel flag to the parent: false commits the pick, true cancels it.
 * During a drag, one shared timer either scrolls the list or, after a pause over an owner, sets
 * Schedule.CurrentOwner.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Security.Permissions;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
  internal class OwnerDropDownList : ScrollableBase
  {
    private IScheduleDropDownParent dropOwner;
    private DropDownForm dropForm;
    /// <summary>
    /// True from ShowDropDown until UnDrop; mouse-down and scroll-bar handling act only while it is
    /// set.
    /// </summary>
    internal bool isDropped;
    internal Schedule schedule;
    /// <summary>
    /// Set while HideDropDown runs, so a nested UnDrop or HideDropDown during the teardown returns
    /// at once.
    /// </summary>
    private bool hiding;
    private ScheduleAppointmentOwner selectedOwner;
    internal ScheduleFormatStyle formatStyle;
    protected int itemHeight;
    private Container components = null;
    private Timer scrollTimer = null;
    private bool disableScroll = false;
    /// <summary>
    /// The scrollTimer tick reads autoScrolling and scrollUp. When autoScrolling is set it moves
    /// the scroll bar one step up or down; otherwise it switches the schedule to the hovered owner.
    /// </summary>
    private bool autoScrolling = false;
    private bool scrollUp = true;
    internal bool unmanagedCodeAllowed = true;
    /// <summary>
    /// Index of the first visible row; row i is drawn at ClientRectangle.Top + (i - topIndex) *
    /// itemHeight.
    /// </summary>
    internal int topIndex = 0;
    private ArrayList items = null;

    internal OwnerDropDownList()
    {
      this.InitializeComponent();
      this.SetStyle(ControlStyles.Opaque, true);
      this.SetStyle(ControlStyles.UserPaint, true);
      this.SetStyle(ControlStyles.DoubleBuffer, true);
      this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
      this.SetStyle(ControlStyles.Selectable, true);
    }

    /// <summary>
    /// Same setup as the parameterless constructor, plus the themed areas and a flat border.
    /// </summary>
    internal OwnerDropDownList(ThemedArea themedAreas)
    {
      this.InitializeComponent();
      this.ThemedAreas = themedAreas;
      this.BorderStyle = Janus.Windows.Schedule.BorderStyle.Flat;
      this.SetStyle(ControlStyles.Opaque, true);
      this.SetStyle(ControlStyles.UserPaint, true);
      this.SetStyle(ControlStyles.DoubleBuffer, true);
      this.SetStyle(ControlStyles.AllPaintingInWmPaint, true);
      this.SetStyle(ControlStyles.Selectable, true);
    }

    [Browsable(false)]
    public bool DisableScroll
    {
      get
      {
        return this.disableScroll;
      }
      set
      {
        if (this.disableScroll == value)
          return;
        this.disableScroll = value;
      }
    }

    protected override void OnScrollBarScroll(int scrollCode)
    {
      // The list scrolls by whole rows, so the scroll value is the new first-row index whatever
      // the scroll code.
      this.topIndex = this.verticalScroll.Value;
      this.Invalidate();
    }

    protected override void OnMouseUp(MouseEventArgs e)
    {
      base.OnMouseUp(e);
      // A left release inside the list commits the owner that OnMouseMove last selected.
      if (this.ClientRectangle.Contains(e.X, e.Y) && e.Button == MouseButtons.Left)
        this.UnDrop(false);
    }

    protected override void OnMouseMove(MouseEventArgs e)
    {
      base.OnMouseMove(e);
      this.SelectedOwner = this._hitTest(e.X, e.Y);
    }

    private ScheduleAppointmentOwner _hitTest(int x, int y)
    {
      Rectangle clientRectangle = this.ClientRectangle;
      if (!clientRectangle.Contains(x, y))
        return null;
      // Rows above topIndex lie above the client area. For example, with topIndex 2, itemHeight 20
      // and top 0, the first row starts at -40, and y = 30 gives (30 + 40) / 20 = row 3. A point
      // below the last row yields null.
      int firstRowTop = clientRectangle.Top - this.topIndex * this.itemHeight;
      int index = (y - firstRowTop) / this.itemHeight;
      return index < this.items.Count ? (ScheduleAppointmentOwner) this.items[index] : null;
    }

    protected override void OnDragOver(DragEventArgs e)
    {
      base.OnDragOver(e);
      Point point = this.PointToClient(new Point(e.X, e.Y));
      ScheduleAppointmentOwner scheduleAppointmentOwner = this._hitTest(point.X, point.Y);
      // Hovering within one row of the top edge while rows are hidden above starts auto-scrolling
      // upward every 300 ms. If a timer already exists, it is reused with its interval, and only
      // the flags change its tick.
      if (point.Y <= this.itemHeight && this.topIndex > 0)
      {
        this.autoScrolling = true;
        this.scrollUp = true;
        if (this.scrollTimer == null)
        {
          this.autoScrolling = true;
          this.scrollUp = true;
          this.scrollTimer = new Timer();
          this.scrollTimer.Tick += new EventHandler(this._scrollTimer_Tick);
          this.scrollTimer.Interval = 300;
          this.scrollTimer.Start();
        }
        return;
      }
      else if (point.Y >= this.Height - this.itemHeight && scheduleAppointmentOwner != null && scheduleAppointmentOwner.Index < this.items.Count - 1)
      {
        this.autoScrolling = true;
        this.scrollUp = false;
        if (this.scrollTimer == null)
        {
          this.autoScrolling = true;
          this.scrollUp = false;
          this.scrollTimer = new Timer();
          this.scrollTimer.Tick += new EventHandler(this._scrollTimer_Tick);
          this.scrollTimer.Interval = 300;
          this.scrollTimer.Start();
        }
        return;
      }
      else
      {
        // Away from the edges, moving to another owner resets the timer and selects it. Staying on
        // the same owner starts a 500 ms timer whose tick makes that owner the schedule's current
        // owner.
        this.autoScrolling = false;
        if (scheduleAppointmentOwner != this.SelectedOwner)
        {
          this.StopScrollTimer();
          this.SelectedOwner = scheduleAppointmentOwner;
        }
        else if (this.scrollTimer == null)
        {
          this.scrollTimer = new Timer();
          this.scrollTimer.Tick += new EventHandler(this._scrollTimer_Tick);
          this.scrollTimer.Interval = 500;
          this.scrollTimer.Start();
        }
      }
      e.Effect = DragDropEffects.None;
    }

    protected override void OnDragDrop(DragEventArgs e)
    {
      base.OnDragDrop(e);
      this.StopScrollTimer();
      // Only a dragged ScheduleAppointment closes the list, and it commits the selection; other
      // data just stops the timer.
      if (!e.Data.GetDataPresent(typeof (ScheduleAppointment)))
        return;
      this.UnDrop(false);
    }

    protected override void OnMouseDown(MouseEventArgs e)
    {
      base.OnMouseDown(e);
      if (!this.isDropped)
        return;
      // Clicks can reach the list outside its client area, as it holds mouse capture. A click on
      // the scroll bar is forwarded to it, and any other outside click releases capture and
      // cancels.
      if (!this.ClientRectangle.Contains(e.X, e.Y))
      {
        if (this.verticalScroll.Bounds.Contains(e.X, e.Y))
        {
          Point position = this.verticalScroll.PointToClient(Cursor.Position);
          this.verticalScroll.PressAt(e, position.X, position.Y);
        }
        else
        {
          Utilities.SetCapture((Control) this, false);
          this.UnDrop(true);
        }
      }
    }

    private void _scrollBar_MouseUp(object sender, MouseEventArgs e)
    {
      if (!this.isDropped)
        return;
      // Takes mouse capture back after the scroll bar handled a click, so the next outside click
      // still reaches OnMouseDown.
      Utilities.SetCapture((Control) this, true);
    }

    [EditorBrowsable(EditorBrowsableState.Never)]
    protected internal virtual void Drop(Rectangle rect, object owner, ArrayList users, int itemHeight)
    {
      this.topIndex = 0;
      this.verticalScroll.Value = 0;
      this.items = users;
      this.itemHeight = itemHeight;
      this.ShowDropDown(rect, (IScheduleDropDownParent) owner);
    }

    private void ShowDropDown(Rectangle rect, IScheduleDropDownParent owner)
    {
      Cursor = Cursors.Arrow;
      Visible = false;
      this.dropForm = new DropDownForm();
      // The form calls UnDrop through this handler, so closing from the form goes through the same
      // teardown and notification.
      this.dropForm._CloseDropDown = new CloseDropDownHandler(this.UnDrop);
      this.dropOwner = owner;
      this.dropForm.Controls.Add((Control) this);
      Location = new Point(0, 0);
      Dock = DockStyle.Fill;
      Point loc = new Point(rect.X, rect.Top);
      this.dropForm.Size = rect.Size;
      // Keeps the form inside the virtual screen horizontally. If its bottom would go off screen,
      // it moves above rect, one row higher still. For example, rect.Y 900, Height 200, itemHeight
      // 20 and screen height 1000 gives 680.
      if (loc.X + Width > SystemInformation.VirtualScreen.Width)
        loc.X = SystemInformation.VirtualScreen.Width - Width;
      if (loc.X < 0)
        loc.X = 0;
      if (loc.Y + Height > SystemInformation.VirtualScreen.Height)
        loc.Y = rect.Y - Height - this.itemHeight;
      this.dropForm.Location = loc;
      this.Show();
      this.dropForm.Show();
      // TopMost is set after Show, and isDropped only once the form is visible.
      this.dropForm.TopMost = true;
      this.Visible = true;
      this.isDropped = true;
      Utilities.SetFocus((Control) this);
    }

    private void _scrollTimer_Tick(object sender, EventArgs e)
    {
      if (!this.autoScrolling)
      {
        // In hover mode, nothing happens until both a schedule and a hovered owner exist.
        if (this.schedule == null || this.selectedOwner == null)
          return;
        this.schedule.CurrentOwner = this.selectedOwner;
      }
      else if (this.scrollUp)
        this.verticalScroll.Value = this.verticalScroll.Value - 1;
      else
        this.verticalScroll.Value = this.verticalScroll.Value + 1;
    }

    protected override void OnDragLeave(EventArgs e)
    {
      base.OnDragLeave(e);
      this.StopScrollTimer();
      this.UnDrop(true);
    }

    internal void StopScrollTimer()
    {
      this.autoScrolling = false;
      if (this.scrollTimer == null)
        return;
      // Stops, unhooks and disposes the timer, then clears it so the next drag-over creates a new
      // one; errors while doing so are ignored.
      try
      {
        this.scrollTimer.Stop();
        this.scrollTimer.Tick -= new EventHandler(this._scrollTimer_Tick);
        this.scrollTimer.Dispose();
        this.scrollTimer = null;
      }
      catch
      {
      }
    }

    internal void CheckUnmanagedCodePermission()
    {
      SecurityPermission securityPermission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
      securityPermission.Assert();
      try
      {
        this.unmanagedCodeAllowed = true;
      }
      catch
      {
        this.unmanagedCodeAllowed = false;
      }
      finally
      {
        SecurityPermission.RevertAssert();
      }
    }

    // The list loses mouse capture before it is closed from outside (Schedule's timer).
    internal void ReleaseCapture() { this.Capture = false; }

    internal void CloseList() { this.UnDrop(true); }

    // A key pressed while the list is open: Escape closes it; other keys are left to the Schedule.
    internal bool ProcessListKey(Keys key)
    {
      if (key == Keys.Escape)
      {
        this.UnDrop(true);
        return true;
      }
      return false;
    }

    protected internal virtual void UnDrop(bool cancel)
    {
      // Does nothing when the list is not open or is already closing, so repeated close requests
      // notify the parent at most once.
      if (this.hiding || !this.isDropped)
        return;
      Utilities.SetCapture((Control) this, false);
      this.HideDropDown(cancel);
      this.isDropped = false;
      // The parent reference is cleared after notifying, so it is told about this drop once.
      if (this.dropOwner == null)
        return;
      this.dropOwner.OnDropListHide(cancel);
      this.dropOwner = null;
    }

    internal void HideDropDown(bool notify)
    {
      if (this.hiding)
        return;
      this.hiding = true;
      // The list is removed from the form before the form is disposed, so it is not disposed with
      // the form and can be dropped again.
      this.dropForm.Hide();
      this.Hide();
      this.dropForm.Controls.Remove((Control) this);
      this.dropForm.Dispose();
      this.dropForm = null;
      this.hiding = false;
    }

    internal bool ProcessKey(Keys keyData)
    {
      return this.ProcessDialogKey(keyData);
    }

    protected override void Dispose(bool disposing)
    {
      if (disposing && this.components != null)
        this.components.Dispose();
      base.Dispose(disposing);
    }

    public ArrayList Items
    {
      get
      {
        return this.items;
      }
      set
      {
        this.items = value;
      }
    }

    protected override bool ProcessDialogKey(Keys keyData)
    {
      // Return, F4 and Alt+Up/Down commit, and Escape cancels. Arrow and page keys move the
      // selection, and any other key cancels the list and then goes to the base handling.
      switch (keyData)
      {
        case Keys.Return:
        case Keys.F4:
        case Keys.Up | Keys.Alt:
        case Keys.Down | Keys.Alt:
          this.UnDrop(false);
          break;
        case Keys.Escape:
          this.UnDrop(true);
          break;
        case Keys.PageUp:
          if (this.verticalScroll.Visible)
            this.verticalScroll.Value = 0;
          this.SelectedOwner = (ScheduleAppointmentOwner) this.items[0];
          break;
        case Keys.PageDown:
          if (this.verticalScroll.Visible)
            this.verticalScroll.Value = this.verticalScroll.Minimum;
          this.SelectedOwner = (ScheduleAppointmentOwner) this.items[this.items.Count - 1];
          break;
        case Keys.Up:
          if (this.selectedOwner != null)
          {
            if (this.selectedOwner.Index <= 0)
              break;
            this.SelectedOwner = (ScheduleAppointmentOwner) this.items[this.selectedOwner.Index - 1];
            // Moving up past the first visible row scrolls so the new selection becomes the top
            // row.
            if (this.verticalScroll.Visible && this.topIndex > this.selectedOwner.Index)
            {
              this.verticalScroll.Value = this.selectedOwner.Index;
              break;
            }
            break;
          }
          if (this.verticalScroll.Visible)
            this.verticalScroll.Value = this.verticalScroll.Minimum;
          this.SelectedOwner = (ScheduleAppointmentOwner) this.items[this.items.Count - 1];
          break;
        case Keys.Down:
          if (this.selectedOwner != null)
          {
            if (this.selectedOwner.Index >= this.items.Count - 1)
              break;
            // For example, with Height 100 and itemHeight 20 there are 5 whole rows. With topIndex
            // 0, moving down to index 5 fails 0 + 5 > 5, so the scroll value becomes 5 - 5 + 1 = 1
            // and row 5 is the bottom visible row.
            int visibleRows = this.Height / this.itemHeight;
            this.SelectedOwner = (ScheduleAppointmentOwner) this.items[this.selectedOwner.Index + 1];
            if (!this.verticalScroll.Visible || this.topIndex + visibleRows > this.selectedOwner.Index)
              break;
            this.verticalScroll.Value = this.selectedOwner.Index - visibleRows + 1;
            break;
          }
          this.verticalScroll.Value = 0;
          this.SelectedOwner = (ScheduleAppointmentOwner) this.items[0];
          break;
        default:
          this.UnDrop(true);
          return base.ProcessDialogKey(keyData);
      }
      return true;
    }

    internal ScheduleAppointmentOwner SelectedOwner
    {
      get
      {
        return this.selectedOwner;
      }
      set
      {
        // Repaints only when the selection changes, so repeated mouse moves over one row cost
        // nothing.
        if (this.selectedOwner == value)
          return;
        this.selectedOwner = value;
        this.Invalidate();
      }
    }

    protected override void OnPaint(PaintEventArgs e)
    {
      this._paint(e);
    }

    private void _paint(PaintEventArgs e)
    {
      StringFormat format = new StringFormat()
      {
        Alignment = StringAlignment.Near,
        LineAlignment = StringAlignment.Center,
        FormatFlags = StringFormatFlags.NoWrap | StringFormatFlags.NoClip
      };
      Brush foreBrush = new SolidBrush(this.ForeColor);
      Brush back = new SolidBrush(this.BackColor);
      Rectangle clientRectangle = this.ClientRectangle;
      // Every item is drawn, starting above the client area by topIndex rows, and clipping hides
      // the rows outside it.
      int rowTop = clientRectangle.Top - this.topIndex * this.itemHeight;
      int index;
      for (index = 0; index < this.items.Count; ++index)
      {
        ScheduleAppointmentOwner owner = (ScheduleAppointmentOwner) this.items[index];
        Rectangle rectangle = new Rectangle(clientRectangle.Left, rowTop, clientRectangle.Width, this.itemHeight);
        // The selected row uses the format style's background and highlight text brushes; all
        // other rows use the control's colors.
        if (this.selectedOwner != null && owner == this.selectedOwner)
          this.DrawItem(e.Graphics, rectangle, owner, formatStyle.GetBackgroundBrush(rectangle), formatStyle.GetForeBrush(SystemColors.HighlightText), format);
        else
          this.DrawItem(e.Graphics, rectangle, owner, back, foreBrush, format);
        rowTop += this.itemHeight;
      }
      foreBrush.Dispose();
      foreBrush = null;
      back.Dispose();
      back = null;
      ControlPaint.DrawBorder(e.Graphics, this.ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
      // Releases whatever the format style built for the selected row's brushes during this paint.
      this.formatStyle.DisposeResources();
    }

    private void DrawItem(Graphics g, Rectangle rect, ScheduleAppointmentOwner owner, Brush back, Brush foreBrush, StringFormat format)
    {
      if (back != null)
        g.FillRectangle(back, rect);
      Rectangle rectangle1 = rect;
      rectangle1.X += 5;
      Image img = null;
      // A negative ImageIndex means no image, and an index outside the schedule's ImageList, or
      // any error reading it, also draws the row without one.
      if (owner.ImageIndex >= 0)
      {
        try
        {
          ImageList imageList = this.schedule.ImageList;
          if (imageList != null && owner.ImageIndex < imageList.Images.Count)
            img = imageList.Images[owner.ImageIndex];
        }
        catch
        {
          img = null;
        }
      }
      if (img != null)
      {
        Rectangle rectangle2 = rect;
        rectangle2.X += 5;
        rectangle2.Width = img.Width;
        // A smaller image is centered vertically in the row, and one taller than the row stays at
        // its top.
        int topMargin = (rect.Height - img.Height) / 2;
        if (topMargin > 0)
          rectangle2.Y = rectangle2.Y + topMargin;
        g.DrawImageUnscaled(img, rectangle2);
        rectangle1.X = rectangle2.Right + 5;
      }
      // The text width shrinks by its left offset. For example, with rect.X 0, width 200 and a
      // 16-pixel image, the image spans 5 to 21 and the text starts at 26 with width 174.
      rectangle1.Width -= rectangle1.Left;
      if (foreBrush == null)
        return;
      g.DrawString(owner.Text, Font, foreBrush, (RectangleF) rectangle1, format);
    }

    private void InitializeComponent()
    {
      this.components = new Container();
      this.verticalScroll.MouseUp += new MouseEventHandler(this._scrollBar_MouseUp);
      Utilities.SetAllowDrop((Control) this, true);
    }
  }
}
