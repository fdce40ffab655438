/*
 * Handles mouse, wheel and drag-and-drop input for the bar, along with in-place renaming, hover
 * and header-focus state, and several appearance properties. OnMouseDown records the press point
 * and the pressed item or group header. OnMouseMove either starts DoDragDrop once the cursor
 * leaves the drag box or updates hover, cursor and tooltip. OnMouseUp turns a matching press into
 * a click or a selection. While a drag runs, OnQueryContinueDrag drives UpdateDragFeedback, which
 * draws drop marks and arms the shared timer; dropItemIndex, dropButtonIndex and dropLinePosition
 * record what is drawn, with -1 for nothing, and ResetDragFeedback clears it all. RenameItem and
 * RenameGroup place editTextBox over their target, and CommitRename applies its text on Enter, on
 * leaving, or on the next press.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Security;
using System.Security.Permissions;
using System.Windows.Forms;
using Janus.Windows.ButtonBar.Design;
using Janus.Windows.ButtonBar.Internal;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	public partial class ButtonBar : Control, IButtonBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		/// <summary>
		/// Moves the group-header drop highlight to group, or removes it when group is null. The
		/// header recorded in dropButtonIndex is erased first. When Groups are not themed, it is
		/// drawn again over its bounds, which undoes a reversible fill; when themed, its area is
		/// repainted instead. A Graphics is created and disposed here only when none is passed in.
		/// </summary>
		private void SetDropGroup(Graphics graphics, ButtonBarGroup group)
		{
			bool ownsGraphics = false;
			if (graphics == null)
			{
				graphics = CreateGraphics();
				ownsGraphics = true;
			}
			if (dropButtonIndex != -1)
			{
				Rectangle bounds = groups[dropButtonIndex].Bounds;
				if (!IsThemed(ThemedArea.Groups))
					this.DrawDropHighlight(graphics, bounds);
				else
				{
					Invalidate(bounds);
					Update();
				}
			}
			if (group == null)
				dropButtonIndex = -1;
			else
			{
				dropButtonIndex = group.Index;
				this.DrawDropHighlight(graphics, group.Bounds);
			}
			if (!ownsGraphics)
				return;
			graphics.Dispose();
			graphics = null;
		}

		/// <summary>
		/// Moves the item drop highlight in the active group to item, or removes it when item is
		/// null, with the same erase-then-draw steps as SetDropGroup. graphics goes straight to
		/// DrawDropHighlight, which makes its own when it is null. Bounds are clipped to the right
		/// edge of clientArea both when erasing and when drawing, so both calls cover the same
		/// pixels; for example, an item running from x 10 to 210 in a client area ending at 200
		/// gets width 190.
		/// </summary>
		private void SetDropItem(Graphics graphics, ButtonBarItem item)
		{
			Rectangle bounds;
			if (dropItemIndex != -1)
			{
				bounds = activeGroup.Items[dropItemIndex].Boundaries;
				if (!IsThemed(ThemedArea.Items))
				{
					// The width is clipped so the inverted rectangle stops at the right edge of
					// clientArea.
					if (bounds.Right > clientArea.Right)
						bounds.Width = clientArea.Right - bounds.Left;
					this.DrawDropHighlight(graphics, bounds);
				}
				else
				{
					// In themed mode the highlight is removed by repainting instead of by
					// re-inverting, and dropItemIndex is cleared before that repaint.
					dropItemIndex = -1;
					Invalidate(bounds);
					Update();
				}
			}
			// When clearing, the method returns after the erase, and dropItemIndex -1 marks that
			// nothing is drawn.
			if (item == null)
			{
				dropItemIndex = -1;
				return;
			}
			dropItemIndex = item.Index;
			bounds = item.Boundaries;
			if (bounds.Right > clientArea.Right)
				bounds.Width = clientArea.Right - bounds.Left;
			this.DrawDropHighlight(graphics, bounds);
		}

		internal Brush GetSelectedItemBrush()
		{
			// The brush is created on first use at alpha 100 over the highlight colour. ResetDragFeedback()
			// disposes it.
			if (customSelectedItemBrush == null)
				customSelectedItemBrush = new SolidBrush(Color.FromArgb(100, SystemColors.Highlight));
			return customSelectedItemBrush;
		}

		/// <summary>
		/// Runs after DoDragDrop returns and drops all drag state: the highlight brush, the drop
		/// indices, dragGroup and dragItem. It also returns the selected item to Normal unless
		/// keepSelection is set. dragPending is set true here and OnMouseMove clears it right after
		/// this call; while it is true, OnQueryContinueDrag cancels any drag. The whole control is
		/// then repainted, which removes any leftover marks.
		/// </summary>
		private void ResetDragFeedback()
		{
			if (customSelectedItemBrush != null)
			{
				customSelectedItemBrush.Dispose();
				customSelectedItemBrush = null;
			}
			dropAfterItem = false;
			dropButtonIndex = -1;
			dropLinePosition = -1;
			dragPending = true;
			dragGroup = null;
			dragItem = null;
			if (selectedItem != null && !keepSelection)
				selectedItem.state = ItemState.Normal;
			Invalidate();
		}

		/// <summary>
		/// When Items are not themed, the rectangle is converted to screen coordinates and filled
		/// with ControlPaint.FillReversibleRectangle, which inverts the pixels, so a second call on
		/// the same rectangle removes it. When themed, the rectangle is covered with the
		/// translucent brush and only a repaint removes it. The passed Graphics is used only in
		/// themed mode, and one created here is disposed here.
		/// </summary>
		private void DrawDropHighlight(Graphics graphics, Rectangle bounds)
		{
			bool ownsGraphics = false;
			if (graphics == null)
			{
				graphics = CreateGraphics();
				ownsGraphics = true;
			}
			if (!IsThemed(ThemedArea.Items))
			{
				bounds.Location = PointToScreen(bounds.Location);
				ControlPaint.FillReversibleRectangle(bounds, Color.Empty);
			}
			else
				graphics.FillRectangle(this.GetSelectedItemBrush(), bounds);
			if (!ownsGraphics)
				return;
			graphics.Dispose();
			graphics = null;
		}

		/// <summary>
		/// Removes every mark that UpdateDragFeedback left once the drag leaves the control. The
		/// strip around the drop line is repainted, the item and group highlights are cleared, and
		/// a running timer is stopped with all of its auto-scroll and group-switch flags reset. In
		/// AutomaticNoMove mode or with dragNoMove nothing was drawn, so the method returns at
		/// once.
		/// </summary>
		protected override void OnDragLeave(EventArgs e)
		{
			base.OnDragLeave(e);
			if (dragAppearance == DragMode.AutomaticNoMove || dragNoMove)
				return;
			if (dropLinePosition != -1)
			{
				ButtonBarItem lastItem = GetLastVisibleItem(activeGroup);
				// The line runs vertically, as a strip across x, for a horizontal bar in
				// LargeIcons view or with no visible item; otherwise it runs horizontally across
				// y.
				if (orientation == ButtonBarOrientation.Horizontal && (activeGroup.View == ButtonBarView.LargeIcons || lastItem == null))
				{
					// The marker strip is 15 px wide and centred on dropLinePosition (dropLinePosition-8 to dropLinePosition+6). dropLinePosition is
					// clamped so the strip never starts before clientArea, so dropLinePosition = clientArea.Left+3 becomes
					// clientArea.Left+8.
					if (dropLinePosition - 8 < clientArea.Left)
						dropLinePosition = clientArea.Left + 8;
					Invalidate(new Rectangle(dropLinePosition - 8, clientArea.Top, 15, clientArea.Height));
				}
				else
				{
					// Same clamp along y: with clientArea.Top at 0, a line at 3 moves to 8, so the
					// 15 px strip spans 0 to 14.
					if (dropLinePosition - 8 < clientArea.Top)
						dropLinePosition = clientArea.Top + 8;
					Invalidate(new Rectangle(clientArea.Left, dropLinePosition - 8, clientArea.Width, 15));
				}
				dropLinePosition = -1;
			}
			if (dropItemIndex != -1)
				this.SetDropItem(null, null);
			if (dropButtonIndex != -1)
				this.SetDropGroup(null, null);
			if (timer.Enabled)
			{
				timer.Stop();
				timer.Dispose();
				autoScrolling = false;
				groupSwitchPending = false;
				autoScrollingUp = false;
				autoScrollingDown = false;
				dragTargetGroup = null;
			}
		}

		/// <summary>
		/// Example: with clientArea.Bottom at 200 in a vertical bar, y 190 gives 2 because 190 + 10
		/// &gt;= 200, while y 189 misses the far edge.
		/// </summary>
		private int GetDragScrollEdge(int x, int y)
		{
			if (orientation == ButtonBarOrientation.Vertical)
			{
				// The far edge is tested first. The result is 2 within 10 px of the far edge when
				// secondaryHelper can scroll, 1 within 10 px of the near edge when primaryHelper can scroll, and -1
				// otherwise.
				if (y + 10 >= clientArea.Bottom && secondaryHelper.IsButtonVisible())
					return 2;
				if (y - 10 <= clientArea.Top && primaryHelper.IsButtonVisible())
					return 1;
			}
			else
			{
				if (x + 10 >= clientArea.Right && secondaryHelper.IsButtonVisible())
					return 2;
				if (x - 10 <= clientArea.Left && primaryHelper.IsButtonVisible())
					return 1;
			}
			return -1;
		}

		/// <summary>
		/// The Move effect is set before base raises DragOver, so handlers see it and can change
		/// it.
		/// </summary>
		protected override void OnDragOver(DragEventArgs e)
		{
			e.Effect = DragDropEffects.Move;
			base.OnDragOver(e);
		}

		/// <summary>
		/// Works out from a client point which drop mark to show during a drag and draws it.
		/// Outside clientArea only group headers are targets. Inside clientArea, an item drag into
		/// a non-container group picks a target item and shows either an inverted item highlight or
		/// a drop line, and arms the shared timer for edge scrolling. Each call erases what the
		/// previous call drew, as recorded in the drop indices.
		/// </summary>
		private void UpdateDragFeedback(int x, int y)
		{
			if (dragAppearance == DragMode.AutomaticNoMove || dragNoMove)
				return;
			Point point = new Point(x, y);
			// Moving out of the item area stops any edge auto-scroll.
			if (!clientArea.Contains(point))
			{
				if (autoScrolling && timer.Enabled)
				{
					timer.Stop();
					timer.Dispose();
					autoScrolling = false;
					groupSwitchPending = false;
					autoScrollingUp = false;
					autoScrollingDown = false;
					dragTargetGroup = null;
				}
				ButtonBarGroup targetGroup = this.GetGroupAt(point.X, point.Y);
				Graphics graphics = CreateGraphics();
				this.SetDropItem(graphics, null);
				// In Automatic mode, an item dragged over another group's header highlights that
				// header and starts the timer at 400 ms with groupSwitchPending and
				// dragTargetGroup set.
				if (dragItem != null && dragAppearance == DragMode.Automatic)
				{
					if (!Object.ReferenceEquals(targetGroup, activeGroup) && targetGroup != null)
					{
						if (dropButtonIndex != targetGroup.Index)
							this.SetDropGroup(graphics, targetGroup);
						timer.Interval = 400;
						dragTargetGroup = targetGroup;
						groupSwitchPending = true;
						timer.Start();
					}
				}
				else if (dragGroup != null && !Object.ReferenceEquals(dragGroup, targetGroup) && targetGroup != null)
				{
					if (targetGroup.Index != dropButtonIndex)
						this.SetDropGroup(graphics, targetGroup);
				}
				else if (Object.ReferenceEquals(dragGroup, targetGroup) && dropButtonIndex != -1)
					this.SetDropGroup(graphics, null);
				graphics.Dispose();
				graphics = null;
				return;
			}
			// Inside the item area, only an item drag into a non-container active group gets
			// feedback.
			if (dragItem != null && !activeGroup.Container)
			{
				// Coming back from a header into the item area cancels a pending group switch.
				if (timer.Enabled && groupSwitchPending)
				{
					this.SetDropItem(null, null);
					timer.Stop();
					timer.Dispose();
					autoScrolling = false;
					groupSwitchPending = false;
					autoScrollingUp = false;
					autoScrollingDown = false;
					dragTargetGroup = null;
				}
				int scrollDirection = GetDragScrollEdge(point.X, point.Y);
				// Each edge starts the timer only once, at 100 ms; moving away from both edges
				// stops it. The far edge (2) sets autoScrollingUp and the near edge (1) sets
				// autoScrollingDown.
				if (scrollDirection == 2)
				{
					if (!timer.Enabled)
					{
						this.SetDropItem(null, null);
						timer.Interval = 100;
						autoScrollingUp = true;
						autoScrolling = true;
						timer.Start();
					}
				}
				else if (scrollDirection == 1)
				{
					if (!timer.Enabled)
					{
						this.SetDropItem(null, null);
						timer.Interval = 100;
						autoScrollingDown = true;
						autoScrolling = true;
						timer.Start();
					}
				}
				else if (timer.Enabled)
				{
					autoScrolling = false;
					groupSwitchPending = false;
					autoScrollingUp = false;
					autoScrollingDown = false;
					timer.Stop();
					timer.Dispose();
				}
				ButtonBarItem targetItem = this.GetItemAt(point.X, point.Y);
				ButtonBarItem lastItem = this.GetLastVisibleItem(activeGroup);
				// When GetItemAt finds nothing, the pointer counts as over the last visible item
				// only when it lies past that item's end, which lets a drop land after the end.
				// For example, in a vertical bar with the last item's TextBounds.Bottom at 180, y
				// 190 targets that item and y 170 targets nothing. A horizontal SmallIcons view
				// uses Boundaries.Right as the limit instead of TextBounds.Right.
				if (targetItem == null && lastItem != null)
				{
					targetItem = lastItem;
					if (orientation == ButtonBarOrientation.Vertical)
					{
						if (point.Y < targetItem.TextBounds.Bottom)
							targetItem = null;
					}
					else
					{
						int right = targetItem.TextBounds.Right;
						if (activeGroup.View == ButtonBarView.SmallIcons)
							right = targetItem.Boundaries.Right;
						if (point.X < right)
							targetItem = null;
					}
				}
				Graphics graphics = CreateGraphics();
				// The active group's header stays highlighted while the pointer is over its items.
				if (dropButtonIndex != activeGroup.Index)
					this.SetDropGroup(graphics, activeGroup);
				if (targetItem != null && !Object.ReferenceEquals(targetItem, dragItem))
				{
					int bottom = targetItem.TextBounds.Bottom;
					// The item's full height counts in SmallIcons view or with FullItem selection;
					// otherwise only its text bottom counts.
					if (activeGroup.View == ButtonBarView.SmallIcons || selectionArea == SelectionArea.FullItem)
						bottom = targetItem.Boundaries.Bottom;
					if (dragStyle == DragStyle.InvertedRect)
					{
						if (targetItem.Index != dropItemIndex)
							this.SetDropItem(graphics, targetItem);
					}
					else if (bottom <= clientArea.Bottom)
					{
						// A drop line is drawn only for a target whose bottom fits inside
						// clientArea.
						int index = targetItem.Index;
						// A line before the item right after the dragged one in the same group
						// would leave the order unchanged, so that case goes to the branches
						// below. For example, dragging index 2 over index 3 shows a line after it
						// only when 3 is the last item; otherwise any existing line is erased.
						if (index != dragItem.Index + 1 || !Object.ReferenceEquals(activeGroup, dragItem.Group))
						{
							if (Object.ReferenceEquals(targetItem, lastItem))
							{
								if (orientation == ButtonBarOrientation.Vertical)
								{
									// The upper half of the last item inserts before it (dropAfterItem
									// false), and the lower half inserts after it (dropAfterItem true). For
									// example, Top 100 and bottom 120 give half 10, so y 110
									// inserts before it.
									int half = (bottom - targetItem.Boundaries.Top) / 2;
									if (point.Y <= targetItem.Boundaries.Top + half)
									{
										dropAfterItem = false;
										this.DrawDropIndicator(graphics, index);
									}
									else
									{
										dropAfterItem = true;
										this.DrawDropIndicator(graphics, index);
									}
								}
								else
								{
									// Example: Left 40 and Width 60 give half 30, so x 70 inserts
									// before the item and x 71 inserts after it.
									int half = targetItem.Boundaries.Width / 2;
									if (point.X <= targetItem.Boundaries.Left + half)
									{
										dropAfterItem = false;
										this.DrawDropIndicator(graphics, index);
									}
									else
									{
										dropAfterItem = true;
										this.DrawDropIndicator(graphics, index);
									}
								}
							}
							else
							{
								// Any item other than the last gets a line before it.
								dropAfterItem = false;
								this.DrawDropIndicator(graphics, index);
							}
						}
						else if (targetItem.Index == lastItem.Index)
						{
							dropAfterItem = true;
							this.DrawDropIndicator(graphics, index);
						}
						else if (dropLinePosition != -1)
							this.DrawDropIndicator(graphics, -1);
					}
				}
				else
				{
					// An empty group gets a line at position 0. With items but no target, Normal
					// style erases the line and InvertedRect clears the item highlight.
					if (lastItem == null)
						this.DrawDropLine(graphics, 0, false);
					else if (DragStyle == DragStyle.Normal)
						this.DrawDropIndicator(graphics, -1);
					if (DragStyle == DragStyle.InvertedRect)
						this.SetDropItem(graphics, null);
				}
				graphics.Dispose();
				return;
			}
			// Any other case inside the item area, such as a group drag or a container group,
			// clears the header highlight.
			if (dropButtonIndex != -1)
				this.SetDropGroup(null, null);
		}

		/// <summary>
		/// Example: with a 4×4 drag size and a press at (100,100), the box covers x and y from 96
		/// to 103, so a cursor at (104,100) is outside it.
		/// </summary>
		private Boolean IsOutsideDragBox(int x, int y)
		{
			Size dragSize = SystemInformation.DragSize;
			// This is a box twice the system drag size, centred on the press point. Both mouseDownPoint and
			// the point tested are screen coordinates from Cursor.Position. A drag starts only
			// once the cursor leaves the box.
			Rectangle dragBounds = new Rectangle(mouseDownPoint.X - dragSize.Width, mouseDownPoint.Y - dragSize.Height, dragSize.Width * 2, dragSize.Height * 2);
			if (!dragBounds.Contains(x, y))
				return true;
			return false;
		}

		/// <summary>
		/// As in OnDragOver, the Move effect is set before DragEnter is raised.
		/// </summary>
		protected override void OnDragEnter(DragEventArgs e)
		{
			e.Effect = DragDropEffects.Move;
			base.OnDragEnter(e);
		}

		/// <summary>
		/// Called repeatedly while DoDragDrop runs. When the drag ends or is cancelled, pressedItem
		/// is cleared, so the following OnMouseUp raises no click. Otherwise, each call passes the
		/// cursor position in client coordinates to UpdateDragFeedback. Escape erases the line,
		/// item and group marks before the cancel.
		/// </summary>
		protected override void OnQueryContinueDrag(QueryContinueDragEventArgs e)
		{
			// When the drag finishes or is cancelled, the dragged item returns to Normal. The
			// exception is when it is the selected item and keepSelection keeps it shown as selected.
			if (e.Action != DragAction.Continue && dragItem != null)
			{
				if (!Object.ReferenceEquals(dragItem, selectedItem) || !keepSelection)
					dragItem.state = ItemState.Normal;
				pressedItem = null;
				return;
			}
			base.OnQueryContinueDrag(e);
			Point point = System.Windows.Forms.Cursor.Position;
			point = PointToClient(point);
			UpdateDragFeedback(point.X, point.Y);
			// While dragPending is true, every drag is cancelled.
			if (dragPending)
			{
				e.Action = DragAction.Cancel;
				return;
			}
			if (e.EscapePressed)
			{
				if (dropLinePosition != -1)
					this.DrawDropIndicator(null, -1);
				if (dropItemIndex != -1)
					this.SetDropItem(null, null);
				if (dropButtonIndex != -1)
					this.SetDropGroup(null, null);
				e.Action = DragAction.Cancel;
			}
		}

		/// <summary>
		/// Hover and header focus are dropped when the pointer leaves the control.
		/// </summary>
		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			this.SetHotItem(null);
			SetFocusedGroup(null);
		}

		/// <summary>
		/// FindForm runs under an asserted UIPermission for all windows, and the assert is reverted
		/// in finally even if FindForm throws. A tooltip is shown only when ShowToolTips is on and
		/// the form has focus, or when there is no form. Each call disposes the previous ToolTip
		/// and creates a new one with toolTipText.
		/// </summary>
		private void ShowToolTip(String toolTipText)
		{
			Form form = null;
			UIPermission permission = new UIPermission(UIPermissionWindow.AllWindows);
			permission.Assert();
			try
			{
				form = FindForm();
			}
			finally
			{
				CodeAccessPermission.RevertAssert();
			}
			if (form == null || form.ContainsFocus)
			{
				if (showToolTips)
				{
					if (toolTip != null)
					{
						toolTip.Dispose();
						toolTip = null;
					}
					toolTip = new ToolTip();
					toolTip.SetToolTip(this, toolTipText);
				}
			}
		}

		/// <summary>
		/// Disabling stores each helper's button visibility in secondaryButtonVisible and
		/// primaryButtonVisible, then hides both buttons. Enabling sets each button again from its
		/// helper's IsButtonVisible(). ShowScrollButtons() runs in both cases.
		/// </summary>
		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			if (Enabled)
			{
				secondaryHelper.SetButtonVisible(secondaryHelper.IsButtonVisible());
				primaryHelper.SetButtonVisible(primaryHelper.IsButtonVisible());
			}
			else
			{
				secondaryButtonVisible = secondaryHelper.IsButtonVisible();
				primaryButtonVisible = primaryHelper.IsButtonVisible();
				secondaryHelper.SetButtonVisible(false);
				primaryHelper.SetButtonVisible(false);
			}
			ShowScrollButtons();
		}

		[DefaultValue(true)]
		[Description("Indicates whether a ToolTip is shown when the mouse passes over a group or item.")]
		public Boolean ShowToolTips
		{
			get { return showToolTips; }
			set { showToolTips = value; }
		}

		/// <summary>
		/// savedCursor holds the control's cursor from before the first override, so after several
		/// item or group cursors in a row, passing null still restores that first cursor. A cursor
		/// equal to the current one changes nothing.
		/// </summary>
		private void SetCursor(Cursor cursor)
		{
			if (cursor == null)
			{
				if (savedCursor != null)
				{
					base.Cursor = savedCursor;
					savedCursor = null;
				}
			}
			else if (cursor != Cursor)
			{
				if (savedCursor == null)
					savedCursor = Cursor;
				base.Cursor = cursor;
			}
		}

		/// <summary>
		/// With the left button down after a press, this only decides whether to start a drag;
		/// otherwise it tracks hover. Over the item area it sets the cursor, tooltip and hot item
		/// from the item under the pointer; outside it does the same for group headers through
		/// SetFocusedGroup. toolTipItemIndex and toolTipGroupIndex stop the tooltip from being
		/// rebuilt while the pointer stays on the same target, and both are set to -1 whenever it
		/// is disposed.
		/// </summary>
		protected override void OnMouseMove(MouseEventArgs e)
		{
			base.OnMouseMove(e);
			// Dragging needs the left button, a press recorded in mouseDownPoint, and a DragMode other than
			// Manual.
			if (e.Button == MouseButtons.Left && mouseDownPoint != Point.Empty && dragAppearance != DragMode.Manual)
			{
				Point cursorPosition = System.Windows.Forms.Cursor.Position;
				if (this.IsOutsideDragBox(cursorPosition.X, cursorPosition.Y))
				{
					// An item drag takes precedence; a group drag also needs AllowDragGroups.
					if (dragItem != null)
					{
						// DoDragDrop blocks until the drop ends. AllowDrop is forced on for the
						// drag and restored afterwards, and ResetDragFeedback() clears the drag feedback in
						// between.
						bool allowDrop = AllowDrop;
						PaintHelper.SetAllowDrop(this, true);
						DoDragDrop(dragItem, DragDropEffects.All);
						ResetDragFeedback();
						PaintHelper.SetAllowDrop(this, allowDrop);
						// Clearing mouseDownPoint stops further moves from starting another drag
						// until the next press.
						mouseDownPoint = Point.Empty;
						dragPending = false;
						return;
					}
					if (dragGroup != null && allowDragGroups)
					{
						bool allowDrop = AllowDrop;
						PaintHelper.SetAllowDrop(this, true);
						DoDragDrop(dragGroup, DragDropEffects.All);
						ResetDragFeedback();
						PaintHelper.SetAllowDrop(this, allowDrop);
						mouseDownPoint = Point.Empty;
						dragPending = false;
					}
				}
				return;
			}
			if (clientArea.Contains(e.X, e.Y))
			{
				ButtonBarItem item = this.GetItemAt(e.X, e.Y);
				SetFocusedGroup(null);
				if (item != null)
				{
					// While the left button is held, only the item being dragged gets hover
					// feedback. A disabled item, or a disabled active group, falls through to the
					// reset below.
					if (e.Button != MouseButtons.Left || Object.ReferenceEquals(item, dragItem))
					{
						if (item.Enabled && activeGroup.Enabled)
						{
							this.SetCursor(item.Cursor);
							// Entering a new item that has tooltip text shows its tip; entering
							// one without text disposes the tip left by another item.
							if (item.ToolTipText != String.Empty && toolTipItemIndex != item.Index)
							{
								toolTipItemIndex = item.Index;
								this.ShowToolTip(item.ToolTipText);
							}
							else if (toolTipItemIndex != item.Index && toolTip != null)
							{
								toolTip.Dispose();
								toolTip = null;
								toolTipItemIndex = -1;
								toolTipGroupIndex = -1;
							}
							this.SetHotItem(item);
							return;
						}
					}
				}
				this.SetCursor(null);
				if (toolTip != null)
				{
					toolTip.Dispose();
					toolTip = null;
					toolTipItemIndex = -1;
					toolTipGroupIndex = -1;
				}
				this.SetHotItem(null);
				return;
			}
			ButtonBarGroup group = this.GetGroupAt(e.X, e.Y);
			// Header hover mirrors item hover: while the left button is held, only the group being
			// dragged qualifies.
			if (group != null && (e.Button != MouseButtons.Left || Object.ReferenceEquals(group, dragGroup)) && group.Enabled)
			{
				this.SetCursor(group.Cursor);
				if (group.ToolTipText != String.Empty && toolTipGroupIndex != group.Index)
				{
					toolTipGroupIndex = group.Index;
					this.ShowToolTip(group.ToolTipText);
				}
				else if (toolTipGroupIndex != group.Index && toolTip != null)
				{
					toolTip.Dispose();
					toolTip = null;
					toolTipItemIndex = -1;
					toolTipGroupIndex = -1;
				}
				SetFocusedGroup(group);
			}
			else
			{
				this.SetCursor(null);
				if (toolTip != null)
				{
					toolTip.Dispose();
					toolTip = null;
					toolTipItemIndex = -1;
					toolTipGroupIndex = -1;
				}
				SetFocusedGroup(null);
			}
			this.SetHotItem(null);
		}

		/// <summary>
		/// Read only in OnMouseMove, where it gates starting a group drag; item drags ignore it.
		/// </summary>
		[Description("Indicates whether the user can drag groups to change their position in the ButtonBar.")]
		[DefaultValue(true)]
		public Boolean AllowDragGroups
		{
			get { return allowDragGroups; }
			set { allowDragGroups = value; }
		}

		/// <summary>
		/// Commits any rename in progress, then places editTextBox over the item with its text and
		/// the caret at the end; Tag remembers the item for CommitRename. The box comes from
		/// TextBounds, from the full Boundaries in SmallIcons view, or from TextBounds made 6 px
		/// taller with FullItem selection, then shrinks by 2 px per side. For example, FullItem
		/// TextBounds (10,20,100,16) becomes (12,22,96,18).
		/// </summary>
		public void RenameItem(ButtonBarItem item)
		{
			Update();
			if (Controls.Contains(editTextBox))
				CommitRename();
			if (item == null)
				return;
			editTextBox.Tag = item;
			editTextBox.Text = item.Text;
			Rectangle bounds = item.TextBounds;
			if (activeGroup.View == ButtonBarView.SmallIcons)
				bounds = item.Boundaries;
			else if (selectionArea == SelectionArea.FullItem)
				bounds.Height += 6;
			bounds.Inflate(-2, -2);
			editTextBox.Bounds = bounds;
			editTextBox.SelectionStart = item.Text.Length;
			editTextBox.ScrollToCaret();
			Controls.Add(editTextBox);
			PaintHelper.SetFocus(editTextBox);
		}

		/// <summary>
		/// Works like RenameItem for a group header, placing the box inside the header's Bounds
		/// shrunk by 2 px per side.
		/// </summary>
		public void RenameGroup(ButtonBarGroup group)
		{
			Update();
			if (Controls.Contains(editTextBox))
				CommitRename();
			if (group == null)
				return;
			editTextBox.Tag = group;
			editTextBox.Text = group.Text;
			Rectangle bounds = group.Bounds;
			bounds.Inflate(-2, -2);
			editTextBox.Bounds = bounds;
			editTextBox.SelectionStart = group.Text.Length;
			editTextBox.ScrollToCaret();
			Controls.Add(editTextBox);
			PaintHelper.SetFocus(editTextBox);
		}

		/// <summary>
		/// A rename in progress is committed when focus leaves the control.
		/// </summary>
		protected override void OnLeave(EventArgs e)
		{
			CommitRename();
			base.OnLeave(e);
		}

		/// <summary>
		/// Applies the box text to the item or group held in Tag and removes the box, returning
		/// true only when the box was showing. Tag types must match exactly, so objects of derived
		/// types are not applied. An item gets the text, and ItemRenamed is raised, whenever the
		/// text is non-null; a group is renamed and GroupRenamed raised only when the text differs.
		/// Tag is cleared only on the path where the box is not a child control.
		/// </summary>
		private Boolean CommitRename()
		{
			if (editTextBox.Tag != null)
			{
				if (Object.ReferenceEquals(editTextBox.Tag.GetType(), typeof(ButtonBarItem)))
				{
					ButtonBarItem item = (ButtonBarItem)editTextBox.Tag;
					if (editTextBox.Text != null)
					{
						item.Text = editTextBox.Text;
						OnItemRenamed(new ItemEventArgs(item));
					}
					if (Controls.Contains(editTextBox))
					{
						Controls.Remove(editTextBox);
						return true;
					}
				}
				else if (Object.ReferenceEquals(editTextBox.Tag.GetType(), typeof(ButtonBarGroup)))
				{
					ButtonBarGroup group = (ButtonBarGroup)editTextBox.Tag;
					if (group.Text != editTextBox.Text)
					{
						group.Text = editTextBox.Text;
						OnGroupRenamed(new GroupEventArgs(group));
					}
					if (Controls.Contains(editTextBox))
					{
						Controls.Remove(editTextBox);
						return true;
					}
				}
				editTextBox.Tag = null;
			}
			return false;
		}

		/// <summary>
		/// The rename box lost the focus: the new text is taken.
		/// </summary>
		private void txtItem_Leave(object sender, EventArgs e)
		{
			CommitRename();
		}

		/// <summary>
		/// Enter commits and consumes the key only when a rename box was showing. Escape clears Tag
		/// first, so a CommitRename that runs afterwards has nothing to apply, then removes the
		/// box. Other keys, and Enter with no box, go to base.
		/// </summary>
		protected override Boolean ProcessDialogKey(Keys key)
		{
			if (Keys.Enter == key)
			{
				if (CommitRename())
					return true;
			}
			else if (Keys.Escape == key)
			{
				editTextBox.Tag = null;
				if (Controls.Contains(editTextBox))
				{
					Controls.Remove(editTextBox);
					return true;
				}
			}
			return base.ProcessDialogKey(key);
		}

		/// <summary>
		/// The style is built in three layers: the default style, merged with groupsFormatStyle,
		/// then merged with group.FormatStyle. The returned style is not disposed here.
		/// </summary>
		private ButtonBarFormatStyle GetGroupFormatStyle(ButtonBarGroup group)
		{
			// The call Merge() can hand back its receiver. An intermediate style is finished with DisposeResources()
			// only when it is not the style being returned.
			ButtonBarFormatStyle defaultStyle = CreateDefaultFormatStyle();
			ButtonBarFormatStyle controlStyle = defaultStyle.Merge(groupsFormatStyle);
			ButtonBarFormatStyle groupStyle = controlStyle.Merge(group.FormatStyle);
			if (!Object.ReferenceEquals(controlStyle, groupStyle))
				controlStyle.DisposeResources();
			if (!Object.ReferenceEquals(defaultStyle, groupStyle))
				defaultStyle.DisposeResources();
			return groupStyle;
		}

		private void ScrollByWheel(Int32 delta)
		{
			// Wheel input is ignored until the handle exists and the client area is non-empty.
			// Negative steps scroll with secondaryHelper, and positive steps scroll with primaryHelper.
			if (Created && ClientRectangle.Width > 0 && ClientRectangle.Height > 0)
			{
				// Only the sign of delta matters: each call scrolls once whatever its size, and 0
				// does nothing.
				if (delta < 0)
				{
					if (secondaryHelper != null && secondaryHelper.Visible && secondaryHelper.IsButtonVisible())
						Updationgroups();
				}
				else if (delta > 0 && primaryHelper != null && primaryHelper.Visible && primaryHelper.IsButtonVisible())
					UpScroll();
			}
		}

		/// <summary>
		/// Message 522 is handled here and not passed to base. The wheel amount sits in the high 16
		/// bits of WParam in units of 120. For example, a WParam of 0xFF880000 gives -7864320,
		/// which divided by 65536 is -120 and by 120 is -1. A turn smaller than 120 comes out as 0.
		/// </summary>
		protected override void WndProc(ref Message msg)
		{
			if (msg.Msg == 522)
			{
				Int32 delta = (int)(long)msg.WParam / 65536 / 120;
				this.ScrollByWheel(delta);
				return;
			}
			base.WndProc(ref msg);
		}

		/// <summary>
		/// A font change repaints the layout but keeps firstVisibleItem.
		/// </summary>
		protected override void OnFontChanged(EventArgs e)
		{
			base.OnFontChanged(e);
			this.RefreshLayout(false);
		}

		/// <summary>
		/// Any press takes focus, commits a pending rename and records the screen position for
		/// IsOutsideDragBox. A left press on an enabled item in an enabled active group shows it as
		/// SelectedFocus and makes it pressedItem and dragItem. SetHotItem(null) first resets the
		/// previous hover, and SetHotItem(item) keeps SelectedFocus because that state is neither
		/// Normal nor Selected. A left press on an enabled header marks it Selected, which
		/// OnMouseUp needs, and makes it dragGroup with focusedGroup set directly.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			PaintHelper.SetFocus(this);
			CommitRename();
			mouseDownPoint = System.Windows.Forms.Cursor.Position;
			if (e.Button == MouseButtons.Left)
			{
				if (clientArea.Contains(e.X, e.Y))
				{
					ButtonBarItem item = this.GetItemAt(e.X, e.Y);
					if (item != null && item.Enabled && activeGroup.Enabled)
					{
						this.SetHotItem(null);
						item.state = ItemState.SelectedFocus;
						pressedItem = item;
						this.SetHotItem(item);
						dragItem = item;
						return;
					}
				}
				else
				{
					ButtonBarGroup group = this.GetGroupAt(e.X, e.Y);
					if (group != null && group.Enabled)
					{
						group.state = ItemState.Selected;
						focusedGroup = group;
						Invalidate(group.Bounds);
						dragItem = null;
						dragGroup = group;
					}
				}
			}
		}

		/// <summary>
		/// Returns true when any flag in area is also set; for example, asking about two flags when
		/// only one is set returns true.
		/// </summary>
		internal Boolean IsOwnerDrawnArea(OwnerDrawnArea area)
		{
			if ((ownerDrawnArea & area) != OwnerDrawnArea.None)
				return true;
			return false;
		}

		[TypeConverter(typeof(FlagsEnumConverter))]
		[Description("Gets or sets a value specifying which area of a ButtonBar control needs to be drawn manually.")]
		[Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
		[DefaultValue(OwnerDrawnArea.None)]
		public OwnerDrawnArea OwnerDrawnArea
		{
			get { return ownerDrawnArea; }
			set { ownerDrawnArea = value; }
		}

		[Editor(typeof(FlagsEnumEditor), typeof(UITypeEditor))]
		[TypeConverter(typeof(FlagsEnumConverter))]
		[DefaultValue(ThemedArea.All)]
		[Description("Gets or sets a value specifying which parts of the ButtonBar will be drawn using Windows XP Visual Styles.")]
		public ThemedArea ThemedAreas
		{
			get { return themedAreas; }
			set
			{
				// Only a change to the Holders flag refreshes the layout; any other change just
				// repaints.
				if (themedAreas != value)
				{
					if ((themedAreas & ThemedArea.Holders) != (value & ThemedArea.Holders))
						this.RefreshLayout(false);
					themedAreas = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// 150000 ticks of 100 ns make 15 ms, so the method returns true once at least 15 ms of
		/// DateTime.Now time has passed since startTicks.
		/// </summary>
		internal Boolean ElapsedTime(Int64 startTicks)
		{
			Int64 elapsed = DateTime.Now.Ticks - startTicks;
			if (elapsed >= 150000L)
				return true;
			return false;
		}

		/// <summary>
		/// A release clears mouseDownPoint, dragGroup and dragItem. Over a header still Selected
		/// from OnMouseDown, it raises GroupClick, resets the header and opens the group if it is
		/// not already active. Over the item pressed earlier, it selects that item and raises
		/// ItemClick; anywhere else, the pressed item goes back to Normal.
		/// </summary>
		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			mouseDownPoint = Point.Empty;
			if (!clientArea.Contains(e.X, e.Y))
			{
				ButtonBarGroup group = this.GetGroupAt(e.X, e.Y);
				if (group != null && group.state == ItemState.Selected)
				{
					GroupEventArgs groupArgs = new GroupEventArgs(group);
					OnGroupClick(groupArgs);
					group.state = ItemState.Normal;
					Invalidate(group.Bounds);
					Update();
					if (!Object.ReferenceEquals(group, activeGroup))
					{
						firstVisibleItem = null;
						this.SetHotItem(null);
						// The InitializeGroup path is taken only when hasContainerGroups is off, clientArea has area and no
						// unfold effect is set. Otherwise the group is assigned directly.
						if (!hasContainerGroups && clientArea.Height > 0 && clientArea.Width > 0 && unfoldEffect == UnfoldEffect.None)
							this.InitializeGroup(group);
						else
							SelectedGroup = group;
					}
				}
			}
			else
			{
				ButtonBarItem item = this.GetItemAt(e.X, e.Y);
				if (item != null)
				{
					if (Object.ReferenceEquals(item, pressedItem))
					{
						ItemEventArgs itemArgs = new ItemEventArgs(item);
						if (dragImage != null)
						{
							// Any pending dragImage is finished before the selection changes.
							dragImage.RestoreBackground();
							dragImage.FreeBitmaps();
							dragImage = null;
						}
						SelectedItem = item;
						pressedItem = null;
						OnItemClick(itemArgs);
						Invalidate();
					}
					else if (pressedItem != null)
					{
						pressedItem.state = ItemState.Normal;
						RefreshGroupArea(pressedItem);
						pressedItem = null;
					}
				}
				else if (pressedItem != null)
				{
					pressedItem.state = ItemState.Normal;
					RefreshGroupArea(pressedItem);
					pressedItem = null;
				}
			}
			dragGroup = null;
			dragItem = null;
			// Calling SetHotItem with the selected item and then with null sends it through
			// SetHotItem's reset, which returns it to Normal and repaints it while keepSelection
			// is off.
			if (selectedItem != null && selectedItem.state != ItemState.Normal && !keepSelection)
			{
				this.SetHotItem(selectedItem);
				this.SetHotItem(null);
			}
		}

		/// <summary>
		/// Raises ItemClick without changing the selection.
		/// </summary>
		internal void FireItemClick(ButtonBarItem item)
		{
			ItemEventArgs itemArgs = new ItemEventArgs(item);
			OnItemClick(itemArgs);
		}

		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public ButtonBarGroupCollection Groups
		{
			get { return groups; }
		}

		internal void SetGroups(ButtonBarGroupCollection groups)
		{
			groups = groups;
			this.RefreshLayout(true);
		}

		internal void InvalidateGroupsBackground()
		{
			groupsBackgroundPainted = false;
			Invalidate();
		}

		/// <summary>
		/// Keeps a group's container control in line with group.Container. A non-container group
		/// loses its control, which is disposed. A container group without one gets a new
		/// ButtonBarContainerControl, added to Controls and also to Container when the bar is
		/// sited. An existing control with no currentGroup is linked back to the group and to this
		/// bar. The layout is always refreshed afterwards.
		/// </summary>
		internal void UpdateGroupContainer(ButtonBarGroup group)
		{
			if (!group.Container)
			{
				if (group.ContainerControl != null)
				{
					group.ContainerControl.Dispose();
					group.ContainerControl = null;
				}
			}
			else if (group.ContainerControl == null)
			{
				ButtonBarContainerControl containerControl = new ButtonBarContainerControl(this, group);
				group.ContainerControl = containerControl;
				// autoScroll is off while the initial empty bounds are assigned, then turned back on.
				containerControl.autoScroll = false;
				containerControl.Bounds = Rectangle.Empty;
				containerControl.autoScroll = true;
				if (Container != null)
				{
					Container.Add(containerControl);
				}
				Controls.Add(containerControl);
			}
			else if (group.ContainerControl.currentGroup == null)
			{
				group.ContainerControl.currentGroup = group;
				group.ContainerControl.bar = this;
			}
			this.RefreshLayout(true);
		}

		/// <summary>
		/// Clears hover and both painted flags, so the next paint redraws the control area and the
		/// group backgrounds; child controls are invalidated too. With resetItem set,
		/// firstVisibleItem is also cleared.
		/// </summary>
		internal void RefreshLayout(Boolean resetItem)
		{
			this.SetHotItem(null);
			if (resetItem)
				firstVisibleItem = null;
			controlAreaPainted = false;
			groupsBackgroundPainted = false;
			Invalidate(ClientRectangle, true);
		}

		internal void InvalidateBar()
		{
			Invalidate();
		}

		[Description("The color of the border of the control and headers when its border style is flat.")]
		public Color FlatBorderColor
		{
			get { return flatBorderColor; }
			// A change also sets gradientBrush.SelectedColor and both helpers' border colour, then
			// repaints the helpers and the control.
			set
			{
				if (flatBorderColor != value)
				{
					flatBorderColor = value;
					gradientBrush.SelectedColor = value;
					if (secondaryHelper != null)
					{
						secondaryHelper.SetBorderColor(value);
						secondaryHelper.Invalidate();
					}
					if (primaryHelper != null)
					{
						primaryHelper.SetBorderColor(value);
						primaryHelper.Invalidate();
					}
					Invalidate(ClientRectangle);
				}
			}
		}

		/// <summary>
		/// ControlDark is the value left out of serialization and the one ResetFlatBorderColor
		/// restores.
		/// </summary>
		public Boolean ShouldSerializeFlatBorderColor()
		{
			return !(flatBorderColor.Equals(SystemColors.ControlDark));
		}

		public void ResetFlatBorderColor()
		{
			FlatBorderColor = SystemColors.ControlDark;
		}

		private ButtonBarGroup GetFocusedGroup()
		{
			return focusedGroup;
		}

		/// <summary>
		/// The previous header returns to Normal, even from Selected; the new one shows Focus
		/// unless it is Selected. Both are repainted, and nothing happens when the group is
		/// unchanged.
		/// </summary>
		private void SetFocusedGroup(ButtonBarGroup group)
		{
			if (!Object.ReferenceEquals(focusedGroup, group))
			{
				if (focusedGroup != null)
				{
					focusedGroup.state = ItemState.Normal;
					Invalidate(focusedGroup.Bounds);
				}
				focusedGroup = group;
				if (focusedGroup != null)
				{
					if (focusedGroup.state != ItemState.Selected)
						focusedGroup.state = ItemState.Focus;
					Invalidate(focusedGroup.Bounds);
				}
			}
		}

		/// <summary>
		/// Makes item the one under the pointer (null: none). The item left goes back to Normal, or
		/// to Selected when it is the kept selection; the new one shows Focus unless it is pressed
		/// or selected. Both are redrawn.
		/// </summary>
		private void SetHotItem(ButtonBarItem item)
		{
			if (!Object.ReferenceEquals(hoverItem, item))
			{
				if (hoverItem != null)
				{
					hoverItem.state = (Object.ReferenceEquals(hoverItem, selectedItem) && keepSelection) ? ItemState.Selected : ItemState.Normal;
					Invalidate(hoverItem.Boundaries);
				}
				hoverItem = item;
				if (hoverItem != null)
				{
					if (hoverItem.state == ItemState.Normal)
						hoverItem.state = ItemState.Focus;
					else if (hoverItem.state == ItemState.Selected)
						hoverItem.state = ItemState.SelectedFocus;
					Invalidate(hoverItem.Boundaries);
				}
			}
		}

		/// <summary>
		/// Opens a group the user picked: it becomes the selected group and its items are laid out
		/// again from the first one.
		/// </summary>
		private void InitializeGroup(ButtonBarGroup group)
		{
			SelectedGroup = group;
			firstVisibleItem = null;
			this.RefreshLayout(true);
		}

		private ButtonBarItem GetHoverItem()
		{
			return hoverItem;
		}

		[Browsable(false)]
		[Description("The ButtonBarItem object currently selected.")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public ButtonBarItem SelectedItem
		{
			get { return selectedItem; }
			set
			{
				// Setting a new item raises SelectingItem first; if a handler cancels, the
				// proposed item is reset to Normal and unselected while selectedItem stays as it
				// was. Otherwise ItemSelected is raised, the item's group becomes SelectedGroup if
				// it is not active, and EnsureVisible is called on the item.
				if (!Object.ReferenceEquals(selectedItem, value))
				{
					ItemCancelEventArgs cancelArgs = new ItemCancelEventArgs(value);
					OnSelectingItem(cancelArgs);
					if (cancelArgs.Cancel)
					{
						value.state = ItemState.Normal;
						value.SetSelected(false);
						Invalidate();
						return;
					}
					// The old item is deselected and repainted before selectedItem changes, so its inflated
					// bounds are cleared first.
					if (selectedItem != null)
					{
						selectedItem.state = ItemState.Normal;
						selectedItem.SetSelected(false);
						// Example: Boundaries (10,10,50,20) become (6,6,58,28).
						Invalidate(Rectangle.Inflate(selectedItem.Boundaries, 4, 4));
						Update();
					}
					selectedItem = value;
					if (selectedItem != null)
						selectedItem.SetSelected(true);
					EventArgs selectedArgs = new EventArgs();
					OnItemSelected(selectedArgs);
					if (selectedItem != null)
					{
						if (!Object.ReferenceEquals(selectedItem.Group, activeGroup))
						{
							SelectedGroup = selectedItem.Group;
							Update();
						}
						if (keepSelection)
							selectedItem.state = ItemState.Selected;
						EnsureVisible(selectedItem);
					}
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Manual stops OnMouseMove from starting drags. AutomaticNoMove still lets drags start,
		/// but UpdateDragFeedback and OnDragLeave then draw and erase no drop marks. Arming a group
		/// switch needs Automatic.
		/// </summary>
		[DefaultValue(DragMode.Automatic)]
		public DragMode DragMode
		{
			get { return dragAppearance; }
			set { dragAppearance = value; }
		}
	}
}
