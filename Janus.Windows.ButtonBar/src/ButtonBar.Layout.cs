using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Security.Permissions;
using System.Timers;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents a Windows Forms control that contains a set of groups, each one with items.
	/// </summary>
	public partial class ButtonBar : System.Windows.Forms.Control, IButtonBarOwner,
		System.ComponentModel.ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		#region Private Members

		/// <summary>
		/// Horizontal layout. Groups run left to right at full height, and primaryHelper and secondaryHelper are placed
		/// around clientArea. LayoutGroups calls this instead of its own vertical pass.
		/// </summary>
		private void LayoutGroupsHorizontal(System.Drawing.Graphics graphics, ButtonBarFormatStyle formatStyle)
		{
			int left = this.workArea.Left;
			int top = this.workArea.Top;
			int height = this.workArea.Height;

			// At the end, DisposeResources() is called on style only when Merge returned an object other than
			// formatStyle.
			ButtonBarFormatStyle style = formatStyle.Merge(groupsFormatStyle);


			int arrowWidth = System.Windows.Forms.SystemInformation.HorizontalScrollBarArrowWidth;
			int barHeight = System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight;

			// Loop through groups and size them.
			if (headerGroupVisible && activeGroup != null)
			{
				int groupWidth;

				foreach (ButtonBarGroup group in this.groups)
				{
					if (group.Visible)
					{
						groupWidth = this.MeasureGroupHeight(graphics, group, style);
						Rectangle r = new Rectangle(left, top, groupWidth, height);
						group.SetHeaderBounds(r);

						if (group.Container)
						{
							hasContainerGroups = true;
							if (group.ContainerControl == null)
							{
								UpdateGroupContainer(group);
							}

							ButtonBarContainerControl container = group.ContainerControl;
							if (container.bar == null)
							{
								container.bar = this;
								container.currentGroup = group;
							}
							container.Visible = false;
						}

						// The loop stops after the selected group, unless that group is last.
						// Later groups are then placed by ArrangeGroups(graphics, style). When the selected
						// group is last there is no break, and clientArea is set after the loop from activeGroup's
						// bounds.
						if (group.Selected && group.Index != (this.groups.Count - 1))
						{
							clientArea.X = group.Bounds.Right;
							clientArea.Height = workArea.Height;
							clientArea.Y = top;

							this.ArrangeGroups(graphics, style);

							break;
						}
						else
						{
							left += groupWidth;
						}
					}
					else 
					{
						if (group.ContainerControl != null)
						{
							group.ContainerControl.Visible = false;
						}
						group.SetHeaderBounds(Rectangle.Empty);
					}
				}
			}
			else
			{
				// Without headerGroupVisible or without activeGroup, every group gets empty bounds and clientArea takes all of workArea.
				// The scroll buttons are then placed and the method returns early.
				clientArea = workArea;

				foreach (ButtonBarGroup group in this.groups)
				{
					group.SetHeaderBounds(Rectangle.Empty);
				}

				secondaryHelper.SetFormatStyle(style);
				primaryHelper.SetFormatStyle(style);

				// RightBottom puts both buttons on the top row at clientArea's edges, sized to the system
				// scroll arrows. Otherwise both are inset 5 px from the sides and 6 px from the
				// top. With clientArea.Right 200 and arrowWidth 17, secondaryHelper.X is 178.
				if (scrollLocation == ScrollLocation.RightBottom)
				{
					primaryHelper.Location = new Point(clientArea.Left, top);
					primaryHelper.Size = new Size(arrowWidth, barHeight);
					secondaryHelper.Location = new Point(clientArea.Right - arrowWidth, top);
					secondaryHelper.Size = new Size(arrowWidth, barHeight);
				}
				else
				{
					primaryHelper.Location = new Point(clientArea.Left + 5, clientArea.Top + 6);
					primaryHelper.Size = new Size(arrowWidth, barHeight);
					secondaryHelper.Location = new Point(clientArea.Right - (arrowWidth + 5), clientArea.Top + 6);
					secondaryHelper.Size = new Size(arrowWidth, barHeight);
				}

				if ((activeGroup != null) && (activeGroup.Container == true) && (activeGroup.ContainerControl != null))
				{
					activeGroup.ContainerControl.Bounds = clientArea;
					activeGroup.ContainerControl.Visible = true;
				}

				SetScrollButtonBorders();

				return;
			}

            // In RightBottom mode the selected header loses its own width from the top, and primaryHelper is
            // drawn there as a square. A 30 x 200 header becomes y + 30 with height 170.
            if (scrollLocation == ScrollLocation.RightBottom)
            {
                // Layout scroll buttons
                Rectangle bounds = activeGroup.Bounds;
                int buttonSize = bounds.Width;

                bounds.Height = bounds.Height - buttonSize;
                bounds.Y += buttonSize;

                activeGroup.SetHeaderBounds(bounds);

                primaryHelper.Location = new Point(activeGroup.Bounds.Left, workArea.Top);
                primaryHelper.Size = new Size(buttonSize, buttonSize);
                primaryHelper.SetFormatStyle(style.Merge(activeGroup.FormatStyle));

                // GetNextVisibleGroup returns activeGroup when no visible group follows it. Then clientArea spans from activeGroup's right
                // edge to workArea.Right minus one button. Example: workArea.Right 500, activeGroup right 120, button
                // 30 gives clientArea.X 120, width 350 and secondaryHelper at x 470.
                ButtonBarGroup nextGroup = GetNextVisibleGroup();

                if (activeGroup == nextGroup)
                {
                    activeGroupIsLast = true;
                    clientArea.X = activeGroup.Bounds.Right;
                    clientArea.Width = workArea.Right - clientArea.X - buttonSize;
                    clientArea.Y = top;
                    clientArea.Height = workArea.Height;

                    secondaryHelper.Location = new Point(clientArea.Right, primaryHelper.Top);
                    secondaryHelper.Size = new Size(buttonSize, buttonSize);
                    secondaryHelper.SetFormatStyle(primaryHelper.GetFormatStyle());
                }
                else
                {
                    bounds = nextGroup.Bounds;
                    buttonSize = bounds.Width;

                    bounds.Y += buttonSize;
                    bounds.Height = bounds.Height - buttonSize;

                    nextGroup.SetHeaderBounds(bounds);

                    secondaryHelper.Location = new Point(nextGroup.Bounds.Left, workArea.Top);
                    secondaryHelper.Size = new Size(buttonSize, buttonSize);
                    secondaryHelper.SetFormatStyle(style.Merge(groups[activeGroup.Index + 1].FormatStyle));
                }
            }
            else
            {
                if (activeGroup.Index == (this.groups.Count - 1))
                {
                    clientArea.X = activeGroup.Bounds.Right;
                    clientArea.Width = workArea.Width - clientArea.X;
                    clientArea.Y = workArea.Top;
                    clientArea.Height = workArea.Height;
                }

                primaryHelper.Location = new Point(clientArea.Left + 5, clientArea.Top + 6);
                primaryHelper.Size = new Size(arrowWidth, barHeight);
                primaryHelper.SetFormatStyle(style);

                secondaryHelper.Location = new Point(clientArea.Right - (arrowWidth + 5), clientArea.Top + 6);
                secondaryHelper.Size = new Size(arrowWidth, barHeight);
                secondaryHelper.SetFormatStyle(style);
            }

            if ((activeGroup != null) && (activeGroup.Container == true) && (activeGroup.ContainerControl != null))
            {
                activeGroup.ContainerControl.Bounds = clientArea;
                activeGroup.ContainerControl.Visible = true;
            }

            SetScrollButtonBorders();

            if (style != formatStyle)
            {
                style.DisposeResources();
            }
        }

		/// <summary>
		/// Hiding activeGroup moves SelectedGroup to the next visible group, or to the previous one when
		/// none follows. GetPreviousVisibleGroup returns activeGroup when neither exists. Showing a group while activeGroup is null selects
		/// it. RefreshLayout(true) runs in every case.
		/// </summary>
		internal void SetGroupVisible(ButtonBarGroup group, bool visible)
		{
			if ((visible == false) && (group == activeGroup))
			{
				ButtonBarGroup nextGroup = GetNextVisibleGroup();

				if (activeGroup == nextGroup)
				{
					nextGroup = GetPreviousVisibleGroup();
				}

				this.SelectedGroup = nextGroup;
			}
			else if ((visible == true) && (activeGroup == null))
			{
				this.SelectedGroup = group;
			}
			this.RefreshLayout(true);
		}

        /// <summary>
        /// Returns the first visible group after activeGroup in groups, or activeGroup itself when none follows. Callers
        /// compare the result with activeGroup to detect the last visible group.
        /// </summary>
        private ButtonBarGroup GetNextVisibleGroup()
        {
            for (int i = (activeGroup == null) ? groups.Count : activeGroup.Index + 1; i < groups.Count; i++)
            {
                if (groups[i].Visible)
                {
                    return groups[i];
                }
            }
            if (activeGroup != null)
            {
                return activeGroup;
            }
            return null;
        }

		/// <summary>
		/// Returns the nearest visible group before activeGroup, or activeGroup when none precedes it.
		/// </summary>
		private ButtonBarGroup GetPreviousVisibleGroup()
		{
			for (int i = activeGroup.Index - 1; i >= 0; i--)
			{
				if (groups[i].Visible)
				{
					return groups[i];
				}
			}
			return activeGroup;
		}

		/// <summary>
		/// Sets the border flags of primaryHelper and secondaryHelper. Every border is drawn unless scrollLocation is RightBottom and
		/// the appearance is Flat or PopUp, or the scroll-button style is Office2003. In that case
		/// each side is chosen from BorderStyleInternal, the button positions and the group count.
		/// </summary>
		private void SetScrollButtonBorders()
		{
			VisualStyle vs = this.GetVisualStyle(ThemedArea.ScrollButton);

			if (orientation == ButtonBarOrientation.Vertical)
			{
                if (scrollLocation == ScrollLocation.RightBottom)
                {
                    if ((this.groupAppearance == GroupAppearance.Flat) || (this.groupAppearance == GroupAppearance.PopUp) ||
                        vs == VisualStyle.Office2003)
                    {
                        BorderFlags bf = BorderFlags.Bottom;

                        // Top border only when BorderStyleInternal is None and primaryHelper is flush with workArea.Top.
                        if (BorderStyleInternal == BorderStyle.None)
                        {
                            if (primaryHelper.Bounds.Top == workArea.Top)
                            {
                                bf = bf | BorderFlags.Top;
                            }
                        }

                        if (BorderStyleInternal != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Right;
                        }

                        // Left border only when headerGroupVisible is false or there are no groups.
                        if ((headerGroupVisible == false) || (groups.Count == 0))
                        {
                            bf = bf | BorderFlags.Left;
                        }

                        primaryHelper.borders = bf;

                        bf = BorderFlags.Top;
                        if (BorderStyleInternal != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Right;
                        }
                        // Both branches add Bottom. It is left off only when secondaryHelper reaches workArea.Bottom
                        // and BorderStyleInternal is Flat.
                        if (this.secondaryHelper.Bounds.Bottom != workArea.Bottom)
                        {
                            bf |= BorderFlags.Bottom;
                        }
                        else if (BorderStyleInternal != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Bottom;
                        }

                        if ((this.headerGroupVisible == false) || (this.groups.Count == 0))
                        {
                            bf = bf | BorderFlags.Left;
                        }
                        else
                        {
                            // secondaryHelper also gets a Left border when activeGroup is the last visible group.
                            ButtonBarGroup lastGroup = GetNextVisibleGroup();

                            if (this.activeGroup == lastGroup)
                            {
                                bf = bf | BorderFlags.Left;
                            }
                        }

                        secondaryHelper.borders = bf;
                    }
                    else
                    {
                        secondaryHelper.borders = BorderFlags.All;
                        primaryHelper.borders = BorderFlags.All;
                    }
                }
                else 
                {
                    secondaryHelper.borders = BorderFlags.All;
                    primaryHelper.borders = BorderFlags.All;
                }
			}
            else
			{
				if (scrollLocation == ScrollLocation.RightBottom)
				{
					if ((this.groupAppearance == GroupAppearance.Flat) || (this.groupAppearance == GroupAppearance.PopUp) ||
						vs == VisualStyle.Office2003)
					{
						BorderFlags bf = BorderFlags.Right;

						if (BorderStyleInternal == BorderStyle.None)
						{
							if (primaryHelper.Bounds.Left == workArea.Left)
							{
								bf = bf | BorderFlags.Left;
							}
						}

						if (BorderStyleInternal != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Top;
						}

						bf = bf | BorderFlags.Bottom;

						primaryHelper.borders = bf;

						bf = BorderFlags.Left;
						if (BorderStyleInternal != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Top;
						}
						// Right is left off only when secondaryHelper ends at workArea.Right and BorderStyleInternal is Flat. In
						// horizontal mode both buttons always get Bottom.
						if (this.secondaryHelper.Bounds.Right != workArea.Right)
						{
							bf |= BorderFlags.Right;
						}
						else if (BorderStyleInternal != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Right;
						}

						bf = bf | BorderFlags.Bottom;

						secondaryHelper.borders = bf;
					}
					else
					{
						secondaryHelper.borders = BorderFlags.All;
						primaryHelper.borders = BorderFlags.All;
					}
				}
				else
				{
					secondaryHelper.borders = BorderFlags.All;
					primaryHelper.borders = BorderFlags.All;
				}
			}
		}

		// Draws the ButtonBar.
		private void LayoutGroups(System.Drawing.Graphics graphics, ButtonBarFormatStyle formatStyle)
		{
			// activeGroupIsLast and hasContainerGroups are cleared on every pass. hasContainerGroups becomes true when a visible group has
			// Container set. activeGroupIsLast becomes true only when activeGroup is the last visible group in RightBottom
			// mode.
			try
			{
                activeGroupIsLast = false;
				int top = this.workArea.Top;
                hasContainerGroups = false;
				

			    if (this.Orientation == ButtonBarOrientation.Horizontal)
			    {
			        this.LayoutGroupsHorizontal(graphics, formatStyle);
                    return;
			    }

				ButtonBarFormatStyle baseStyle = formatStyle.Merge(groupsFormatStyle);


				int arrowHeight = System.Windows.Forms.SystemInformation.VerticalScrollBarArrowHeight;
				int barWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth;

				// Loop through groups and size them.
				if (headerGroupVisible && activeGroup != null)
				{
					int groupHeight;

					foreach (ButtonBarGroup group in this.groups)
					{
						if (group.Visible)
						{
							// The per-group merged style is released right after measuring when it
							// is a new object.
							ButtonBarFormatStyle groupStyle = baseStyle.Merge(group.FormatStyle);

							groupHeight = this.MeasureGroupHeight(graphics, group, groupStyle);
							if (groupStyle != baseStyle)
							{
								groupStyle.DisposeResources();
							}

							Rectangle r = new Rectangle(this.workArea.Left, top, this.workArea.Width, groupHeight);
							group.SetHeaderBounds(r);

							if (group.Container)
							{
								hasContainerGroups = true;
								if (group.ContainerControl == null)
								{
									UpdateGroupContainer(group);
								}

								ButtonBarContainerControl container = group.ContainerControl;
								if (container.bar == null)
								{
									container.bar = this;
									container.currentGroup = group;
								}
								container.Visible = false;
							}

							// Same rule as the horizontal loop: break after the selected group
							// unless it is last, and leave later groups to ArrangeGroupsVertical(graphics, baseStyle).
							if (group.Selected && group.Index != (this.groups.Count - 1))
							{
								this.clientArea.X = this.workArea.Left;
								this.clientArea.Width = this.workArea.Width;
								this.clientArea.Y = group.Bounds.Bottom;

								this.ArrangeGroupsVertical(graphics, baseStyle);

								top += groupHeight;

								break;
							}
							else
							{
								top += groupHeight;
							}
						}
                        else
                        {
                            if (group.Container && (group.ContainerControl != null))
                            {
                                group.ContainerControl.Visible = false;
                            }
                            group.SetHeaderBounds(Rectangle.Empty);
                        }
					}
				}
                else {

                    this.clientArea = this.workArea;
                    foreach (ButtonBarGroup group in this.groups)
                    {
                        group.SetHeaderBounds(Rectangle.Empty);
                    }

                    this.secondaryHelper.SetFormatStyle(baseStyle);
                    this.primaryHelper.SetFormatStyle(baseStyle);

                    // RightBottom puts both buttons flush with clientArea's right edge, primaryHelper at the top and
                    // secondaryHelper at the bottom. Otherwise they are inset 5 px from the right, primaryHelper 6 px down
                    // and secondaryHelper 5 px up. With clientArea.Bottom 300 and arrowHeight 17, secondaryHelper.Y is 278.
                    if (scrollLocation == ScrollLocation.RightBottom)
                    {
                        this.primaryHelper.Location = new Point(this.clientArea.Right - barWidth, this.clientArea.Top);
                        this.primaryHelper.Size = new Size(barWidth, arrowHeight);
                        this.secondaryHelper.Location = new Point(this.clientArea.Right - barWidth, this.clientArea.Bottom - arrowHeight);
                        this.secondaryHelper.Size = new Size(barWidth, arrowHeight);
                    }
                    else
                    {
                        this.primaryHelper.Location = new Point(this.clientArea.Right - (barWidth + 5), this.clientArea.Top + 6);
                        this.primaryHelper.Size = new Size(barWidth, arrowHeight);
                        this.secondaryHelper.Location = new Point(this.clientArea.Right - (barWidth + 5), this.clientArea.Bottom - (arrowHeight + 5));
                        this.secondaryHelper.Size = new Size(barWidth, arrowHeight);
                    }

                    this.SetScrollButtonBorders();

                    if (this.activeGroup != null)
                    {
                        if (this.activeGroup.Container == true)
                        {
                            if (this.activeGroup.ContainerControl != null)
                            {
                                this.activeGroup.ContainerControl.Bounds = this.clientArea;
                                this.activeGroup.ContainerControl.Visible = true;
                            }
                        }
                    }

                    return;
                }

                // The header loses its own height from its width, and primaryHelper is drawn as a square at
                // its right end. A 200 x 24 header becomes 176 wide, with primaryHelper at x 176.
                if (scrollLocation == ScrollLocation.RightBottom)
                {
                    // Layout scroll buttons
                    Rectangle bounds = activeGroup.Bounds;
                    int buttonSize = bounds.Height;

                    bounds.Width = bounds.Width - buttonSize;

                    activeGroup.SetHeaderBounds(bounds);

                    primaryHelper.Location = new Point(activeGroup.Bounds.Right, activeGroup.Bounds.Top);
                    primaryHelper.Size = new Size(buttonSize, buttonSize);
                    primaryHelper.SetFormatStyle(baseStyle.Merge(activeGroup.FormatStyle));

                    ButtonBarGroup nextGroup = GetNextVisibleGroup();

                    if (activeGroup == nextGroup) // Is this group the last visible group
                    {
                        activeGroupIsLast = true;
                        clientArea.X = this.workArea.Left;
                        clientArea.Width = this.workArea.Width;
                        clientArea.Y = activeGroup.Bounds.Bottom;
                        // clientArea stops one button above workArea.Bottom so secondaryHelper fits below it. With workArea.Bottom
                        // 400, clientArea.Top 100 and a 24 px button, clientArea.Height is 276 and secondaryHelper sits at y
                        // 376.
                        clientArea.Height = workArea.Bottom - clientArea.Top - buttonSize;

                        secondaryHelper.Location = new Point(this.primaryHelper.Left, clientArea.Bottom);
                        secondaryHelper.Size = new Size(buttonSize, buttonSize);
                        secondaryHelper.SetFormatStyle(primaryHelper.GetFormatStyle());
                    }
                    else
                    {
                        bounds = nextGroup.Bounds;
                        buttonSize = bounds.Height;
                        bounds.Width = bounds.Width - buttonSize;

                        nextGroup.SetHeaderBounds(bounds);

                        secondaryHelper.Location = new Point(nextGroup.Bounds.Right, clientArea.Bottom);
                        secondaryHelper.Size = new Size(buttonSize, buttonSize);
                        secondaryHelper.SetFormatStyle(baseStyle.Merge(this.Groups[this.activeGroup.Index].FormatStyle));
                    }
                }
                else
                {
                    ButtonBarGroup lastGroup = GetNextVisibleGroup();

                    if (activeGroup == lastGroup) // Is this group the last visible group
                    {
                        this.clientArea.X = this.workArea.Left;
                        this.clientArea.Width = this.workArea.Width;
                        this.clientArea.Y = top;
                        this.clientArea.Height = this.workArea.Bottom - this.clientArea.Top;
                    }

                    this.primaryHelper.Location = new Point(clientArea.Right - (barWidth + 5), clientArea.Top + 6);
                    this.primaryHelper.Size = new Size(barWidth, arrowHeight);

                    this.secondaryHelper.Location = new Point(clientArea.Right - (barWidth + 5), clientArea.Bottom - (arrowHeight + 5));
                    this.secondaryHelper.Size = new Size(barWidth, arrowHeight);

                    secondaryHelper.SetFormatStyle(baseStyle);
                    primaryHelper.SetFormatStyle(baseStyle);
                    
                }

                
                // The layout loop hid the containers of the groups it placed. activeGroup's container is
                // shown again here and given clientArea's bounds.
                if (activeGroup != null)
                {
                    if (activeGroup.Container == true)
                    {
                        if (activeGroup.ContainerControl != null)
                        {
                            activeGroup.ContainerControl.Bounds = clientArea;
                            activeGroup.ContainerControl.Visible = true;
                        }
                    }
                }

                // SetScrollButtonBorders runs last because it reads primaryHelper.Bounds and secondaryHelper.Bounds, which must already be
                // final.
                SetScrollButtonBorders();

                if (formatStyle != baseStyle)
                {
                    baseStyle.DisposeResources();
                }
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}

		// Return item at location or null.
		private ButtonBarItem GetItemAt(int x, int y)
		{
			// Only activeGroup's items inside clientArea are tested. In LargeIcons view, the rectangle from TextBounds
			// grown by 2 px above and below also counts as a hit.
			if (activeGroup == null)
			{
				return null;
			}

			// Determine item from location.
			if (this.clientArea.Contains(x, y))
			{
				foreach (ButtonBarItem item in activeGroup.Items)
				{
					if (item.Boundaries.Contains(x, y))
					{
						return item;
					}
					else if (activeGroup.View == ButtonBarView.LargeIcons)
					{
						Rectangle bounds = item.TextBounds;
						bounds.Inflate(0, 2);
						if (bounds.Contains(x, y))
						{
							return item;
						}
					}
				}
			}
			return null;
		}


		// Return group at location or null.
		private ButtonBarGroup GetGroupAt(int x, int y)
		{
			// Determine group from location.
			foreach (ButtonBarGroup group in groups)
			{
				// Groups with empty bounds never contain a point, so hidden groups are never
				// returned.
				if (group.Bounds.Contains(x, y))
				{
					return group;
				}
			}
			return null;
		}

		#endregion

		#region Overriden events

		/// <summary>
		/// Called when a drag and drop is finished.
		/// </summary>
		/// <param name="e">Provides data related to the drag event such as the screen coordinates of the mouse position, the data being dragged, and its format, the current state of the SHIFT, CTRL, and ALT keys.</param>
		protected override void OnDragDrop(DragEventArgs e)
		{
			if (dragNoMove || (activeGroup.Container && dragItem != null))
			{
				base.OnDragDrop(e);
				return;
			}

			if (dragAppearance == DragMode.AutomaticNoMove)
			{
				base.OnDragDrop(e);
				return;
			}

			System.Drawing.Point point = new System.Drawing.Point(e.X, e.Y);
			// DragEventArgs coordinates are screen coordinates and must be converted before hit
			// testing.
			point = PointToClient(point);

			bool middle = true;

			// middle is false for InvertedRect and for horizontal LargeIcons with firstVisibleItem set. It
			// controls the drop - 1 adjustment and the use of dropAfterItem below.
			if (this.DragStyle == DragStyle.InvertedRect)
			{
				middle = false;
			}

			if (orientation == ButtonBarOrientation.Horizontal && activeGroup.View == ButtonBarView.LargeIcons && firstVisibleItem != null)
			{
				middle = false;
				if (dragItem.Index < firstVisibleItem.Index)
				{
					firstVisibleItem = GetNextVisibleItem(firstVisibleItem.Index);
				}
			}

			if (dragItem != null)
			{
				this.SetDropItem(null, null);
				ButtonBarItem oldItem = GetLastVisibleItem(activeGroup);

				if (clientArea.Contains(point))
				{
					ButtonBarItem targetItem = GetItemAt(point.X, point.Y);
					// Dropping an item on itself leaves the order unchanged.
					if (targetItem == dragItem)
					{
						base.OnDragDrop(e);
						return;
					}

					if (targetItem != null)
					{
						int drag = dragItem.Index;
						int drop2 = firstVisibleItem.Index;
						int drop = targetItem.Index;

						ButtonBarGroup sourceGroup = dragItem.Group;

						// Removing dragItem shifts every later item down by one, so a forward move in
						// the same group targets drop - 1. Example: moving index 2 onto index 5
						// removes 2, and inserting at 4 puts dragItem just before the target item.
						if (drop > drag)
						{
							if (middle && targetItem.Group == sourceGroup)
							{
								drop--;
							}
						}

						// dragItem is removed before inserting, so drop and drop + 1 index into the list
						// without it.
						sourceGroup.Items.Remove(dragItem);

						if (sourceGroup == activeGroup)
						{
							if ((targetItem == oldItem) && middle != false)
							{
								// When the target is GetLastVisibleItem(activeGroup), dropAfterItem decides whether dragItem goes after the
								// target (drop + 1) or before it.
								if (dropAfterItem == false)
								{
									activeGroup.Items.Insert(drop, dragItem);
								}
								else
								{
									activeGroup.Items.Insert(drop + 1, dragItem);
								}
							}
							else
							{
								activeGroup.Items.Insert(drop, dragItem);
							}

							if (targetItem == this.firstVisibleItem)
							{
								this.firstVisibleItem = dragItem;
								if (orientation == ButtonBarOrientation.Vertical)
								{
									this.firstVisibleItem.BoundsY = targetItem.Boundaries.Top;
								}
								else
								{
									this.firstVisibleItem.BoundsX = targetItem.Boundaries.Left;
								}
							}
							else if (dragItem == firstVisibleItem)
							{
								// drop2 was read before the remove and insert, so firstVisibleItem becomes
								// whatever item now sits at firstVisibleItem's old index.
								firstVisibleItem = activeGroup.Items[drop2];
								if (orientation == ButtonBarOrientation.Vertical)
								{
									this.firstVisibleItem.BoundsY = this.dragItem.Boundaries.Top;
								}
								else
								{
									this.firstVisibleItem.BoundsX = this.dragItem.Boundaries.Left;
								}
							}
						}
						else
						{
							if (targetItem.Index == oldItem.Index && dropAfterItem == true)
							{
								activeGroup.Items.Insert(drop + 1, dragItem);
								this.dropAfterItem = false;
							}
							else
							{
								activeGroup.Items.Insert(drop, dragItem);
							}
							if (targetItem == firstVisibleItem)
							{
								firstVisibleItem = activeGroup.Items[drop2];
								if (orientation == ButtonBarOrientation.Vertical)
								{
									this.firstVisibleItem.BoundsY = targetItem.Boundaries.Top;
								}
								else
								{
									this.firstVisibleItem.BoundsX = targetItem.Boundaries.Left;
								}
							}
						}
					}
					else
					{
						// Dropping inside clientArea but not on an item appends dragItem to the end of activeGroup's
						// items and clears firstVisibleItem.
						this.firstVisibleItem = null;

						ButtonBarGroup sourceGroup = this.dragItem.Group;
						sourceGroup.Items.Remove(this.dragItem);

						activeGroup.Items.Add(this.dragItem);
					}

					if (this.dropButtonIndex != -1)
					{
						this.SetDropGroup(null, null);
					}
				}
			}
			else if (dragGroup != null)
			{
				ButtonBarGroup targetGroup = GetGroupAt(point.X, point.Y);
				if (targetGroup != null)
				{
					bool wasSelected = false;
					// targetIndex is read before the removal. The dragged group ends at the
					// target's old index: with five groups, moving group 1 onto group 3 leaves it
					// after the target, while moving group 3 onto group 1 leaves it before it.
					int targetIndex = targetGroup.Index;

					// Selected is captured before the remove and insert and set again afterwards.
					if (dragGroup.Selected)
					{
						wasSelected = true;
					}

					groups.raiseEvents = false;		//dont raise events while removing and inserting the object
					groups.Remove(dragGroup);
					groups.Insert(targetIndex, dragGroup);
					groups.raiseEvents = true;

					if (wasSelected)
					{
						dragGroup.Selected = true;
					}
					this.firstVisibleItem = null;
				}
			}

			base.OnDragDrop(e);
			// Update after Invalidate paints at once, so the new order shows before the method
			// returns.
			base.Invalidate();
			base.Update();
		}

		#endregion

		#region Public properties

		/// <summary>
		/// Gets or sets the index of image displayed in the groups by default.
		/// </summary>
		/// <value>Number of image index.</value>
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		[Editor(typeof(Janus.Windows.ButtonBar.Design.SmallImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[DefaultValue(-1)]
		[Description("Specifies the default index value of the image displayed in the groups.")]
		public int DefaultGroupImageIndex
		{
			get
			{
				return defaultGroupImageIndex;
			}
			set
			{
				// Assigning the same value does nothing. A change calls RefreshLayout(false).
				if (defaultGroupImageIndex != value)
				{
					defaultGroupImageIndex = value;
					this.RefreshLayout(false);
				}
			}
		}

		/// <summary>
		/// Gets or sets the index of image displayed in the group items by default.
		/// </summary>
		/// <value>Number of image index.</value>
		/// <remarks>
		/// This is the index used by the small images in the items.
		/// </remarks>
		[DefaultValue(-1)]
		[Editor(typeof(Janus.Windows.ButtonBar.Design.SmallImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[Description("Specifies the default image list index value of the image displayed by the items when thy are in small icons view.")]
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		public int DefaultItemSmallImageIndex
		{
			get
			{
				return defaultItemSmallImageIndex;
			}
			set
			{
				if (defaultItemSmallImageIndex != value)
				{
					this.defaultItemSmallImageIndex = value;
					this.RefreshLayout(false);
				}
			}
		}

		/// <summary>
		/// Gets or sets the default index value of the image displayed by the items when thy are in large icons view.
		/// </summary>
		/// <remarks>
		/// This value is used by the large images in the items.
		/// </remarks>
		[TypeConverter(typeof(Janus.Windows.ButtonBar.Design.ImageIndexConverter))]
		[Editor(typeof(Janus.Windows.ButtonBar.Design.LargeImageIndexEditor), typeof(System.Drawing.Design.UITypeEditor))]
		[DefaultValue(-1)]
		[Description("Specifies the default image list index value of the image displayed by the items when thy are in large icons view.")]
		public int DefaultItemLargeImageIndex
		{
			get
			{
				return defaultItemLargeImageIndex;
			}
			set
			{
				if (defaultItemLargeImageIndex != value)
				{
					defaultItemLargeImageIndex = value;
					this.RefreshLayout(false);
				}
			}
		}

		#endregion

		#region Internal methods

		// Return the index of the group image from image list or -1 if not valid.
		private int GetGroupImageIndex(ButtonBarGroup group)
		{
			// Lookup order: disabled index when the group or control is disabled, focus index when
			// group.state is Focus or SelectedFocus, then ImageIndex, then defaultGroupImageIndex. An index counts only if it
			// is in 0..Count-1 of smallImageList. With 4 images, ImageIndex 7 and defaultGroupImageIndex 2, the result is 2. Any
			// exception gives -1.
			if (group.Image == null && group.Icon == null)
			{
				try
				{
					if (this.smallImageList != null)
					{
						if (!group.Enabled || !this.Enabled)
						{
							if (group.DisabledImageIndex >= 0 && group.DisabledImageIndex < this.smallImageList.Images.Count)
							{
								return group.DisabledImageIndex;
							}
						}
						else if (group.state == ItemState.Focus || group.state == ItemState.SelectedFocus)
						{
							if (group.FocusImageIndex >= 0 && group.FocusImageIndex < this.smallImageList.Images.Count)
							{
								return group.FocusImageIndex;
							}
						}
						// Also reached when the disabled or focus index is out of range, so those
						// states fall back to the normal image.
						if (group.ImageIndex >= 0 && group.ImageIndex < this.smallImageList.Images.Count)
						{
							return group.ImageIndex;
						}
						if (defaultGroupImageIndex >= 0 && defaultGroupImageIndex < this.smallImageList.Images.Count)
						{
							return defaultGroupImageIndex;
						}
					}
				}
				catch
				{
					return -1;
				}
			}
			return -1;
		}

		// Return the image of the group or null.
		private System.Drawing.Image GetGroupImage(ButtonBarGroup group)
		{
			// Image wins over any index. Otherwise the order matches the index lookup above.
			if (group.Image != null)
			{
				return group.Image;
			}
			try
			{
				if (this.smallImageList != null)
				{
					if (!group.Enabled || !this.Enabled)
					{
						if (group.DisabledImageIndex >= 0 && group.DisabledImageIndex < this.smallImageList.Images.Count)
						{
							return this.smallImageList.Images[group.DisabledImageIndex];
						}
					}
					else if (group.state == ItemState.Focus || group.state == ItemState.SelectedFocus)
					{
						if (group.FocusImageIndex >= 0 && group.FocusImageIndex < this.smallImageList.Images.Count)
						{
							return this.smallImageList.Images[group.FocusImageIndex];
						}
					}
					if (group.ImageIndex >= 0 && group.ImageIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[group.ImageIndex];
					}
					if (defaultGroupImageIndex >= 0 && defaultGroupImageIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[defaultGroupImageIndex];
					}
				}
			}
			catch
			{
				return null;
			}
			return null;
		}

		// Return the index used for item image from the image list or -1 if not found.
		private int GetItemImageIndex(ButtonBarItem item)
		{
			if (item.Image == null || item.Icon == null)
			{
				try
				{
					// The item counts as disabled when it, the control or activeGroup is disabled.
					// LargeIcons reads largeImageList with the large indexes and defaultItemLargeImageIndex as default; other views
					// read smallImageList with the small indexes and defaultItemSmallImageIndex.
					if (!item.Enabled || !this.Enabled || !this.activeGroup.Enabled)
					{
						if (this.activeGroup.View == ButtonBarView.LargeIcons && this.largeImageList != null && item.LargeImageDisabledIndex >= 0 && item.LargeImageDisabledIndex < this.largeImageList.Images.Count)
						{
							return item.LargeImageDisabledIndex;
						}
						else if (this.activeGroup.View == ButtonBarView.SmallIcons && this.smallImageList != null && item.SmallImageDisabledIndex >= 0 && item.SmallImageDisabledIndex < this.smallImageList.Images.Count)
						{
							return item.SmallImageDisabledIndex;
						}
					}
					else if (item.state == ItemState.Focus || item.state == ItemState.SelectedFocus)
					{
						if (this.activeGroup.View == ButtonBarView.LargeIcons)
						{
							if (this.largeImageList != null && item.LargeImageFocusIndex >= 0 && item.LargeImageFocusIndex < this.largeImageList.Images.Count)
							{
								return item.LargeImageFocusIndex;
							}
						}
						else if (this.smallImageList != null && item.SmallImageFocusIndex >= 0 && item.SmallImageFocusIndex < this.smallImageList.Images.Count)
						{
							return item.SmallImageFocusIndex;
						}
					}

					if (this.activeGroup.View == ButtonBarView.LargeIcons)
					{
						if (this.largeImageList != null)
						{
							if (item.LargeImageIndex >= 0 && item.LargeImageIndex < this.largeImageList.Images.Count)
							{
								return item.LargeImageIndex;
							}
							if (this.defaultItemLargeImageIndex >= 0 && this.defaultItemLargeImageIndex < this.largeImageList.Images.Count)
							{
								return this.defaultItemLargeImageIndex;
							}
						}
					}
					else if (this.smallImageList != null)
					{
						if (item.SmallImageIndex >= 0 && item.SmallImageIndex < this.smallImageList.Images.Count)
						{
							return item.SmallImageIndex;
						}
						if (this.defaultItemSmallImageIndex >= 0 && this.defaultItemSmallImageIndex < this.smallImageList.Images.Count)
						{
							return defaultItemSmallImageIndex;
						}
					}

				}
				catch
				{
					return -1;
				}
			}
			return -1;
		}

		// return the image for the item
		private System.Drawing.Image GetItemImage(ButtonBarItem item)
		{
			if (item.Image != null)
			{
				return item.Image;
			}
			try
			{
				if (!item.Enabled || !this.Enabled || !this.activeGroup.Enabled)
				{
					if (this.activeGroup.View == ButtonBarView.LargeIcons && this.largeImageList != null && item.LargeImageDisabledIndex >= 0 && item.LargeImageDisabledIndex < this.largeImageList.Images.Count)
					{
						return this.largeImageList.Images[item.LargeImageDisabledIndex];
					}
					else if (this.activeGroup.View == ButtonBarView.SmallIcons && this.smallImageList != null && item.SmallImageDisabledIndex >= 0 && item.SmallImageDisabledIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[item.SmallImageDisabledIndex];
					}
				}
				else if (item.state == ItemState.Focus || item.state == ItemState.SelectedFocus)
				{
					if (this.activeGroup.View == ButtonBarView.LargeIcons)
					{
						if (this.largeImageList != null && item.LargeImageFocusIndex >= 0 && item.LargeImageFocusIndex < this.largeImageList.Images.Count)
						{
							return this.largeImageList.Images[item.LargeImageFocusIndex];
						}
					}
					else if (this.smallImageList != null && item.SmallImageFocusIndex >= 0 && item.SmallImageFocusIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[item.SmallImageFocusIndex];
					}
				}

				if (this.activeGroup.View == ButtonBarView.LargeIcons)
				{
					if (this.largeImageList != null)
					{
						if (item.LargeImageIndex >= 0 && item.LargeImageIndex < this.largeImageList.Images.Count)
						{
							return this.largeImageList.Images[item.LargeImageIndex];
						}
						if (this.defaultItemLargeImageIndex >= 0 && this.defaultItemLargeImageIndex < this.largeImageList.Images.Count)
						{
							return this.largeImageList.Images[this.defaultItemLargeImageIndex];
						}
					}
				}
				else if (this.smallImageList != null)
				{
					if (item.SmallImageIndex >= 0 && item.SmallImageIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[item.SmallImageIndex];
					}
					if (this.defaultItemSmallImageIndex >= 0 && this.defaultItemSmallImageIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[this.defaultItemSmallImageIndex];
					}
				}
			}
			catch
			{
				return null;
			}
			return null;
		}

		#endregion

		#region DropLineColor Properties

		/// <summary>
		/// Gets or sets the color of the line indicating the drop target.
		/// </summary>
		[Description("Specifies the color of the line indicating the drop target.")]
		public System.Drawing.Color DropLineColor
		{
			get
			{
				return customDropLineColor;
			}
			set
			{
				if (customDropLineColor != value)
				{
					customDropLineColor = value;
				}
			}
		}

		/// <summary>
		/// Resets the DropLineColor to its default value.
		/// </summary>
		public void ResetDropLineColor()
		{
            DropLineColor = Color.Red;
		}

		/// <summary>
		/// Determines whether to serialize the DropLineColor.
		/// </summary>
		/// <returns>True if the DropLineColor should be serialized, false otherwise.</returns>
		public bool ShouldSerializeDropLineColor()
		{
			// Red is the default here and in ResetDropLineColor, so both must change together.
			return !customDropLineColor.Equals(System.Drawing.Color.Red);
		}

		#endregion

		#region Private Methods

		// Draws indicator line for drop target.
		private void DrawDropIndicator(System.Drawing.Graphics graphics, int index)
		{
			int position = 0;
			int oldLeft = this.dropLineStart;
			bool noHorzo = false;

			// In horizontal LargeIcons view the line is vertical, so positions are X values;
			// otherwise they are Y values.
			if (this.orientation == ButtonBarOrientation.Horizontal && this.activeGroup.View == ButtonBarView.LargeIcons)
			{
				noHorzo = true;
			}

			// When firstVisibleItem is at index and dropAfterItem is false, the line sits 8 px inside clientArea's leading edge.
			if (index == firstVisibleItem.Index && !dropAfterItem)
			{
				if (!noHorzo)
				{
					position = clientArea.Top + 8;
				}
				else
				{
					position = clientArea.Left + 8;
				}
			}
			else if (index != -1)
			{
				if (!noHorzo)
				{
					if (!dropAfterItem)
					{
						Rectangle bounds = this.activeGroup.Items[index].Boundaries;

						position = bounds.Top;
						// SmallIcons narrows the line to the item's width minus 3 px on each side.
						// Horizontal SmallIcons draws it 3 px above the item's bottom.
						if (this.activeGroup.View == ButtonBarView.SmallIcons)
						{
							this.dropLineStart = bounds.Left + 3;
							this.dropLineEnd = bounds.Right - 3;
							if (orientation == ButtonBarOrientation.Horizontal)
							{
								position = bounds.Bottom - 3;
							}
						}

					}
					else
					{
						if (this.activeGroup.View == ButtonBarView.LargeIcons)
						{
							position = this.activeGroup.Items[index].TextBounds.Bottom;
						}
						else
						{
							Rectangle bounds = this.activeGroup.Items[index].Boundaries;
							position = bounds.Bottom;

							this.dropLineStart = bounds.Left + 3;
							this.dropLineEnd = bounds.Right - 3;
						}
					}
				}
				else
				{
					if (!dropAfterItem)
					{
						if (this.activeGroup.View == ButtonBarView.LargeIcons)
						{
							position = this.activeGroup.Items[index].TextBounds.Left - 3;
						}
						else
						{
							position = this.activeGroup.Items[index].Boundaries.Left - 3;
						}
					}
					else
					{
						if (this.activeGroup.View == ButtonBarView.LargeIcons)
						{
							position = this.activeGroup.Items[index].TextBounds.Right;
						}
						else
						{
							position = this.activeGroup.Items[index].Boundaries.Right;
						}
					}
				}
			}
			else if (this.dropLinePosition != -1)
			{
				if (!noHorzo)
				{
					// The erased strip is 20 px, starting 8 px before dropLinePosition, and dropLinePosition is clamped so the
					// strip never starts before clientArea. With clientArea.Top 100 and dropLinePosition 103, the strip covers
					// 100 to 120.
					if (this.dropLinePosition - 8 < this.clientArea.Top)
					{
						this.dropLinePosition = this.clientArea.Top + 8;
					}
					this.Invalidate(new System.Drawing.Rectangle(this.clientArea.Left, this.dropLinePosition - 8, this.clientArea.Width, 20));
				}
				else
				{
					if (this.dropLinePosition - 8 < this.clientArea.Left)
					{
						this.dropLinePosition = this.clientArea.Left + 8;
					}
					this.Invalidate(new System.Drawing.Rectangle(this.dropLinePosition - 8, this.clientArea.Top, 20, this.clientArea.Height));
				}
				this.dropLinePosition = -1;
				return;
			}

			// When the position or dropLineStart has changed and a line is already drawn (dropLinePosition not -1), this
			// call only erases the old strip, resets dropLinePosition to -1 and returns. The new line is drawn
			// on the next call, once dropLinePosition is -1.
			if (this.dropLinePosition != position || this.dropLineStart != oldLeft)
			{
				if (this.dropLinePosition != -1)
				{
					if (!noHorzo)
					{
						if (this.dropLinePosition - 8 < this.clientArea.Top)
						{
							this.dropLinePosition = this.clientArea.Top + 8;
						}
						this.Invalidate(new System.Drawing.Rectangle(this.clientArea.Left, this.dropLinePosition - 8, this.clientArea.Width, 20));
					}
					else
					{
						if (this.dropLinePosition - 8 < this.clientArea.Left)
						{
							this.dropLinePosition = this.clientArea.Left + 8;
						}
						this.Invalidate(new System.Drawing.Rectangle(this.dropLinePosition - 8, this.clientArea.Top, 20, this.clientArea.Height));
					}
					this.dropLinePosition = -1;
					return;
				}

				// A computed position of 0 draws nothing.
				if (position != 0)
				{
					this.dropLinePosition = position;
					this.DrawDropLine(graphics, this.dropLinePosition, false);
				}
			}
		}

		/// <summary>
		/// Draws the drop line at position in the drop line colour: across clientArea (from
		/// dropLineStart to dropLineEnd when they are set) at that height, or, when vertical, down
		/// clientArea at that x.
		/// </summary>
		private void DrawDropLine(System.Drawing.Graphics graphics, int position, bool vertical)
		{
			using (System.Drawing.Pen pen = new System.Drawing.Pen(this.customDropLineColor, 2))
			{
				if (vertical)
				{
					graphics.DrawLine(pen, position, this.clientArea.Top + 2, position, this.clientArea.Bottom - 2);
				}
				else
				{
					int start = this.dropLineStart != 0 ? this.dropLineStart : this.clientArea.Left + 3;
					int end = this.dropLineEnd != 0 ? this.dropLineEnd : this.clientArea.Right - 3;
					graphics.DrawLine(pen, start, position, end, position);
				}
			}
		}

		#endregion
    }
}
