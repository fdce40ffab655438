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
		/// Horizontal layout. Groups run left to right at full height, and fo and fr are placed
		/// around gn. d calls this instead of its own vertical pass.
		/// </summary>
		private void c(System.Drawing.Graphics graphics, ButtonBarFormatStyle formatStyle)
		{
			int left = this.gm.Left;
			int top = this.gm.Top;
			int height = this.gm.Height;

			// At the end, d() is called on style only when a returned an object other than
			// formatStyle.
			ButtonBarFormatStyle style = formatStyle.a(jq);


			int arrowWidth = System.Windows.Forms.SystemInformation.HorizontalScrollBarArrowWidth;
			int barHeight = System.Windows.Forms.SystemInformation.HorizontalScrollBarHeight;

			// Loop through groups and size them.
			if (headerGroupVisible && ig != null)
			{
				int groupWidth;

				foreach (ButtonBarGroup group in this.groups)
				{
					if (group.Visible)
					{
						groupWidth = this.a(graphics, group, style);
						Rectangle r = new Rectangle(left, top, groupWidth, height);
						group.a(r);

						if (group.Container)
						{
							gp = true;
							if (group.ContainerControl == null)
							{
								f(group);
							}

							ButtonBarContainerControl container = group.ContainerControl;
							if (container.kb == null)
							{
								container.kb = this;
								container.kc = group;
							}
							container.Visible = false;
						}

						// The loop stops after the selected group, unless that group is last.
						// Later groups are then placed by a(graphics, style). When the selected
						// group is last there is no break, and gn is set after the loop from ig's
						// bounds.
						if (group.Selected && group.lk != (this.groups.Count - 1))
						{
							gn.X = group.Bounds.Right;
							gn.Height = gm.Height;
							gn.Y = top;

							this.a(graphics, style);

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
						group.a(Rectangle.Empty);
					}
				}
			}
			else
			{
				// Without headerGroupVisible or without ig, every group gets empty bounds and gn takes all of gm.
				// The scroll buttons are then placed and the method returns early.
				gn = gm;

				foreach (ButtonBarGroup group in this.groups)
				{
					group.a(Rectangle.Empty);
				}

				fr.a(style);
				fo.a(style);

				// RightBottom puts both buttons on the top row at gn's edges, sized to the system
				// scroll arrows. Otherwise both are inset 5 px from the sides and 6 px from the
				// top. With gn.Right 200 and arrowWidth 17, fr.X is 178.
				if (scrollLocation == ScrollLocation.RightBottom)
				{
					fo.Location = new Point(gn.Left, top);
					fo.Size = new Size(arrowWidth, barHeight);
					fr.Location = new Point(gn.Right - arrowWidth, top);
					fr.Size = new Size(arrowWidth, barHeight);
				}
				else
				{
					fo.Location = new Point(gn.Left + 5, gn.Top + 6);
					fo.Size = new Size(arrowWidth, barHeight);
					fr.Location = new Point(gn.Right - (arrowWidth + 5), gn.Top + 6);
					fr.Size = new Size(arrowWidth, barHeight);
				}

				if ((ig != null) && (ig.md == true) && (ig.ContainerControl != null))
				{
					ig.ContainerControl.Bounds = gn;
					ig.ContainerControl.Visible = true;
				}

				r();

				return;
			}

            // In RightBottom mode the selected header loses its own width from the top, and fo is
            // drawn there as a square. A 30 x 200 header becomes y + 30 with height 170.
            if (scrollLocation == ScrollLocation.RightBottom)
            {
                // Layout scroll buttons
                Rectangle bounds = ig.Bounds;
                int buttonSize = bounds.Width;

                bounds.Height = bounds.Height - buttonSize;
                bounds.Y += buttonSize;

                ig.a(bounds);

                fo.Location = new Point(ig.Bounds.Left, gm.Top);
                fo.Size = new Size(buttonSize, buttonSize);
                fo.a(style.a(ig.FormatStyle));

                // p returns ig when no visible group follows it. Then gn spans from ig's right
                // edge to gm.Right minus one button. Example: gm.Right 500, ig right 120, button
                // 30 gives gn.X 120, width 350 and fr at x 470.
                ButtonBarGroup nextGroup = p();

                if (ig == nextGroup)
                {
                    ji = true;
                    gn.X = ig.Bounds.Right;
                    gn.Width = gm.Right - gn.X - buttonSize;
                    gn.Y = top;
                    gn.Height = gm.Height;

                    fr.Location = new Point(gn.Right, fo.Top);
                    fr.Size = new Size(buttonSize, buttonSize);
                    fr.a(fo.g());
                }
                else
                {
                    bounds = nextGroup.Bounds;
                    buttonSize = bounds.Width;

                    bounds.Y += buttonSize;
                    bounds.Height = bounds.Height - buttonSize;

                    nextGroup.a(bounds);

                    fr.Location = new Point(nextGroup.Bounds.Left, gm.Top);
                    fr.Size = new Size(buttonSize, buttonSize);
                    fr.a(style.a(groups[ig.lk + 1].FormatStyle));
                }
            }
            else
            {
                if (ig.lk == (this.groups.Count - 1))
                {
                    gn.X = ig.Bounds.Right;
                    gn.Width = gm.Width - gn.X;
                    gn.Y = gm.Top;
                    gn.Height = gm.Height;
                }

                fo.Location = new Point(gn.Left + 5, gn.Top + 6);
                fo.Size = new Size(arrowWidth, barHeight);
                fo.a(style);

                fr.Location = new Point(gn.Right - (arrowWidth + 5), gn.Top + 6);
                fr.Size = new Size(arrowWidth, barHeight);
                fr.a(style);
            }

            if ((ig != null) && (ig.md == true) && (ig.ContainerControl != null))
            {
                ig.ContainerControl.Bounds = gn;
                ig.ContainerControl.Visible = true;
            }

            r();

            if (style != formatStyle)
            {
                style.d();
            }
        }

		/// <summary>
		/// Hiding ig moves SelectedGroup to the next visible group, or to the previous one when
		/// none follows. q returns ig when neither exists. Showing a group while ig is null selects
		/// it. a(true) runs in every case.
		/// </summary>
		internal void a(ButtonBarGroup group, bool visible)
		{
			if ((visible == false) && (group == ig))
			{
				ButtonBarGroup nextGroup = p();

				if (ig == nextGroup)
				{
					nextGroup = q();
				}

				this.SelectedGroup = nextGroup;
			}
			else if ((visible == true) && (ig == null))
			{
				this.SelectedGroup = group;
			}
			this.a(true);
		}

        /// <summary>
        /// Returns the first visible group after ig in groups, or ig itself when none follows. Callers
        /// compare the result with ig to detect the last visible group.
        /// </summary>
        private ButtonBarGroup p()
        {
            for (int i = ig.lk + 1; i < groups.Count; i++)
            {
                if (groups[i].Visible)
                {
                    return groups[i];
                }
            }
            if (ig != null)
            {
                return ig;
            }
            return null;
        }

		/// <summary>
		/// Returns the nearest visible group before ig, or ig when none precedes it.
		/// </summary>
		private ButtonBarGroup q()
		{
			for (int i = ig.lk - 1; i >= 0; i--)
			{
				if (groups[i].Visible)
				{
					return groups[i];
				}
			}
			return ig;
		}

		/// <summary>
		/// Sets the border flags of fo and fr. Every border is drawn unless scrollLocation is RightBottom and
		/// the appearance is Flat or PopUp, or the scroll-button style is Office2003. In that case
		/// each side is chosen from z(), the button positions and the group count.
		/// </summary>
		private void r()
		{
			VisualStyle vs = this.c(ThemedArea.ScrollButton);

			if (il == ButtonBarOrientation.Vertical)
			{
                if (scrollLocation == ScrollLocation.RightBottom)
                {
                    if ((this.ih == GroupAppearance.Flat) || (this.ih == GroupAppearance.PopUp) ||
                        vs == VisualStyle.Office2003)
                    {
                        BorderFlags bf = BorderFlags.Bottom;

                        // Top border only when z() is None and fo is flush with gm.Top.
                        if (z() == BorderStyle.None)
                        {
                            if (fo.Bounds.Top == gm.Top)
                            {
                                bf = bf | BorderFlags.Top;
                            }
                        }

                        if (z() != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Right;
                        }

                        // Left border only when headerGroupVisible is false or there are no groups.
                        if ((headerGroupVisible == false) || (groups.Count == 0))
                        {
                            bf = bf | BorderFlags.Left;
                        }

                        fo.qq = bf;

                        bf = BorderFlags.Top;
                        if (z() != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Right;
                        }
                        // Both branches add Bottom. It is left off only when fr reaches gm.Bottom
                        // and z() is Flat.
                        if (this.fr.Bounds.Bottom != gm.Bottom)
                        {
                            bf |= BorderFlags.Bottom;
                        }
                        else if (z() != BorderStyle.Flat)
                        {
                            bf = bf | BorderFlags.Bottom;
                        }

                        if ((this.headerGroupVisible == false) || (this.groups.Count == 0))
                        {
                            bf = bf | BorderFlags.Left;
                        }
                        else
                        {
                            // fr also gets a Left border when ig is the last visible group.
                            ButtonBarGroup lastGroup = p();

                            if (this.ig == lastGroup)
                            {
                                bf = bf | BorderFlags.Left;
                            }
                        }

                        fr.qq = bf;
                    }
                    else
                    {
                        fr.qq = BorderFlags.All;
                        fo.qq = BorderFlags.All;
                    }
                }
                else 
                {
                    fr.qq = BorderFlags.All;
                    fo.qq = BorderFlags.All;
                }
			}
            else
			{
				if (scrollLocation == ScrollLocation.RightBottom)
				{
					if ((this.ih == GroupAppearance.Flat) || (this.ih == GroupAppearance.PopUp) ||
						vs == VisualStyle.Office2003)
					{
						BorderFlags bf = BorderFlags.Right;

						if (z() == BorderStyle.None)
						{
							if (fo.Bounds.Left == gm.Left)
							{
								bf = bf | BorderFlags.Left;
							}
						}

						if (z() != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Top;
						}

						bf = bf | BorderFlags.Bottom;

						fo.qq = bf;

						bf = BorderFlags.Left;
						if (z() != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Top;
						}
						// Right is left off only when fr ends at gm.Right and z() is Flat. In
						// horizontal mode both buttons always get Bottom.
						if (this.fr.Bounds.Right != gm.Right)
						{
							bf |= BorderFlags.Right;
						}
						else if (z() != BorderStyle.Flat)
						{
							bf = bf | BorderFlags.Right;
						}

						bf = bf | BorderFlags.Bottom;

						fr.qq = bf;
					}
					else
					{
						fr.qq = BorderFlags.All;
						fo.qq = BorderFlags.All;
					}
				}
				else
				{
					fr.qq = BorderFlags.All;
					fo.qq = BorderFlags.All;
				}
			}
		}

		// Draws the ButtonBar.
		private void d(System.Drawing.Graphics graphics, ButtonBarFormatStyle formatStyle)
		{
			// ji and gp are cleared on every pass. gp becomes true when a visible group has
			// Container set. ji becomes true only when ig is the last visible group in RightBottom
			// mode.
			try
			{
                ji = false;
				int top = this.gm.Top;
                gp = false;
				

			    if (this.Orientation == ButtonBarOrientation.Horizontal)
			    {
			        this.c(graphics, formatStyle);
                    return;
			    }

				ButtonBarFormatStyle baseStyle = formatStyle.a(jq);


				int arrowHeight = System.Windows.Forms.SystemInformation.VerticalScrollBarArrowHeight;
				int barWidth = System.Windows.Forms.SystemInformation.VerticalScrollBarWidth;

				// Loop through groups and size them.
				if (headerGroupVisible && ig != null)
				{
					int groupHeight;

					foreach (ButtonBarGroup group in this.groups)
					{
						if (group.Visible)
						{
							// The per-group merged style is released right after measuring when it
							// is a new object.
							ButtonBarFormatStyle groupStyle = baseStyle.a(group.FormatStyle);

							groupHeight = this.a(graphics, group, groupStyle);
							if (groupStyle != baseStyle)
							{
								groupStyle.d();
							}

							Rectangle r = new Rectangle(this.gm.Left, top, this.gm.Width, groupHeight);
							group.a(r);

							if (group.Container)
							{
								gp = true;
								if (group.ContainerControl == null)
								{
									f(group);
								}

								ButtonBarContainerControl container = group.ContainerControl;
								if (container.kb == null)
								{
									container.kb = this;
									container.kc = group;
								}
								container.Visible = false;
							}

							// Same rule as the horizontal loop: break after the selected group
							// unless it is last, and leave later groups to b(graphics, baseStyle).
							if (group.Selected && group.Index != (this.groups.Count - 1))
							{
								this.gn.X = this.gm.Left;
								this.gn.Width = this.gm.Width;
								this.gn.Y = group.Bounds.Bottom;

								this.b(graphics, baseStyle);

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
                            if (group.md && (group.ContainerControl != null))
                            {
                                group.ContainerControl.Visible = false;
                            }
                            group.a(Rectangle.Empty);
                        }
					}
				}
                else {

                    this.gn = this.gm;
                    foreach (ButtonBarGroup group in this.groups)
                    {
                        group.a(Rectangle.Empty);
                    }

                    this.fr.a(baseStyle);
                    this.fo.a(baseStyle);

                    // RightBottom puts both buttons flush with gn's right edge, fo at the top and
                    // fr at the bottom. Otherwise they are inset 5 px from the right, fo 6 px down
                    // and fr 5 px up. With gn.Bottom 300 and arrowHeight 17, fr.Y is 278.
                    if (scrollLocation == ScrollLocation.RightBottom)
                    {
                        this.fo.Location = new Point(this.gn.Right - barWidth, this.gn.Top);
                        this.fo.Size = new Size(barWidth, arrowHeight);
                        this.fr.Location = new Point(this.gn.Right - barWidth, this.gn.Bottom - arrowHeight);
                        this.fr.Size = new Size(barWidth, arrowHeight);
                    }
                    else
                    {
                        this.fo.Location = new Point(this.gn.Right - (barWidth + 5), this.gn.Top + 6);
                        this.fo.Size = new Size(barWidth, arrowHeight);
                        this.fr.Location = new Point(this.gn.Right - (barWidth + 5), this.gn.Bottom - (arrowHeight + 5));
                        this.fr.Size = new Size(barWidth, arrowHeight);
                    }

                    this.r();

                    if (this.ig != null)
                    {
                        if (this.ig.md == true)
                        {
                            if (this.ig.ContainerControl != null)
                            {
                                this.ig.ContainerControl.Bounds = this.gn;
                                this.ig.ContainerControl.Visible = true;
                            }
                        }
                    }

                    return;
                }

                // The header loses its own height from its width, and fo is drawn as a square at
                // its right end. A 200 x 24 header becomes 176 wide, with fo at x 176.
                if (scrollLocation == ScrollLocation.RightBottom)
                {
                    // Layout scroll buttons
                    Rectangle bounds = ig.Bounds;
                    int buttonSize = bounds.Height;

                    bounds.Width = bounds.Width - buttonSize;

                    ig.a(bounds);

                    fo.Location = new Point(ig.Bounds.Right, ig.Bounds.Top);
                    fo.Size = new Size(buttonSize, buttonSize);
                    fo.a(baseStyle.a(ig.FormatStyle));

                    ButtonBarGroup nextGroup = p();

                    if (ig == nextGroup) // Is this group the last visible group
                    {
                        ji = true;
                        gn.X = this.gm.Left;
                        gn.Width = this.gm.Width;
                        gn.Y = ig.Bounds.Bottom;
                        // gn stops one button above gm.Bottom so fr fits below it. With gm.Bottom
                        // 400, gn.Top 100 and a 24 px button, gn.Height is 276 and fr sits at y
                        // 376.
                        gn.Height = gm.Bottom - gn.Top - buttonSize;

                        fr.Location = new Point(this.fo.Left, gn.Bottom);
                        fr.Size = new Size(buttonSize, buttonSize);
                        fr.a(fo.g());
                    }
                    else
                    {
                        bounds = nextGroup.Bounds;
                        buttonSize = bounds.Height;
                        bounds.Width = bounds.Width - buttonSize;

                        nextGroup.a(bounds);

                        fr.Location = new Point(nextGroup.Bounds.Right, gn.Bottom);
                        fr.Size = new Size(buttonSize, buttonSize);
                        fr.a(baseStyle.a(this.Groups[this.ig.Index].FormatStyle));
                    }
                }
                else
                {
                    ButtonBarGroup lastGroup = p();

                    if (ig == lastGroup) // Is this group the last visible group
                    {
                        this.gn.X = this.gm.Left;
                        this.gn.Width = this.gm.Width;
                        this.gn.Y = top;
                        this.gn.Height = this.gm.Bottom - this.gn.Top;
                    }

                    this.fo.Location = new Point(gn.Right - (barWidth + 5), gn.Top + 6);
                    this.fo.Size = new Size(barWidth, arrowHeight);

                    this.fr.Location = new Point(gn.Right - (barWidth + 5), gn.Bottom - (arrowHeight + 5));
                    this.fr.Size = new Size(barWidth, arrowHeight);

                    fr.a(baseStyle);
                    fo.a(baseStyle);
                    
                }

                
                // The layout loop hid the containers of the groups it placed. ig's container is
                // shown again here and given gn's bounds.
                if (ig != null)
                {
                    if (ig.md == true)
                    {
                        if (ig.ContainerControl != null)
                        {
                            ig.ContainerControl.Bounds = gn;
                            ig.ContainerControl.Visible = true;
                        }
                    }
                }

                // r runs last because it reads fo.Bounds and fr.Bounds, which must already be
                // final.
                r();

                if (formatStyle != baseStyle)
                {
                    baseStyle.d();
                }
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
		}

		// Return item at location or null.
		private ButtonBarItem a(int x, int y)
		{
			// Only ig's items inside gn are tested. In LargeIcons view, the rectangle from b()
			// grown by 2 px above and below also counts as a hit.
			if (ig == null)
			{
				return null;
			}

			// Determine item from location.
			if (this.gn.Contains(x, y))
			{
				foreach (ButtonBarItem item in ig.Items)
				{
					if (item.c().Contains(x, y))
					{
						return item;
					}
					else if (ig.View == ButtonBarView.LargeIcons)
					{
						Rectangle bounds = item.b();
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
		private ButtonBarGroup b(int x, int y)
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
			if (hd || (ig.Container && hw != null))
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

			// middle is false for InvertedRect and for horizontal LargeIcons with hx set. It
			// controls the drop - 1 adjustment and the use of hb below.
			if (this.DragStyle == DragStyle.InvertedRect)
			{
				middle = false;
			}

			if (il == ButtonBarOrientation.Horizontal && ig.View == ButtonBarView.LargeIcons && hx != null)
			{
				middle = false;
				if (hw.ms < hx.ms)
				{
					hx = b(hx.ms);
				}
			}

			if (hw != null)
			{
				this.a(null, (ButtonBarItem)null);
				ButtonBarItem oldItem = i(ig);

				if (gn.Contains(point))
				{
					ButtonBarItem targetItem = a(point.X, point.Y);
					// Dropping an item on itself leaves the order unchanged.
					if (targetItem == hw)
					{
						base.OnDragDrop(e);
						return;
					}

					if (targetItem != null)
					{
						int drag = hw.ms;
						int drop2 = hx.ms;
						int drop = targetItem.ms;

						ButtonBarGroup sourceGroup = hw.mp.a();

						// Removing hw shifts every later item down by one, so a forward move in
						// the same group targets drop - 1. Example: moving index 2 onto index 5
						// removes 2, and inserting at 4 puts hw just before the target item.
						if (drop > drag)
						{
							if (middle && targetItem.mp.a() == sourceGroup)
							{
								drop--;
							}
						}

						// hw is removed before inserting, so drop and drop + 1 index into the list
						// without it.
						sourceGroup.Items.Remove(hw);

						if (sourceGroup == ig)
						{
							if ((targetItem == oldItem) && middle != false)
							{
								// When the target is i(ig), hb decides whether hw goes after the
								// target (drop + 1) or before it.
								if (hb == false)
								{
									ig.Items.Insert(drop, hw);
								}
								else
								{
									ig.Items.Insert(drop + 1, hw);
								}
							}
							else
							{
								ig.Items.Insert(drop, hw);
							}

							if (targetItem == this.hx)
							{
								this.hx = hw;
								if (il == ButtonBarOrientation.Vertical)
								{
									this.hx.h(targetItem.c().Top);
								}
								else
								{
									this.hx.g(targetItem.c().Left);
								}
							}
							else if (hw == hx)
							{
								// drop2 was read before the remove and insert, so hx becomes
								// whatever item now sits at hx's old index.
								hx = ig.Items[drop2];
								if (il == ButtonBarOrientation.Vertical)
								{
									this.hx.h(this.hw.c().Top);
								}
								else
								{
									this.hx.g(this.hw.c().Left);
								}
							}
						}
						else
						{
							if (targetItem.ms == oldItem.ms && hb == true)
							{
								ig.Items.Insert(drop + 1, hw);
								this.hb = false;
							}
							else
							{
								ig.Items.Insert(drop, hw);
							}
							if (targetItem == hx)
							{
								hx = ig.Items[drop2];
								if (il == ButtonBarOrientation.Vertical)
								{
									this.hx.h(targetItem.c().Top);
								}
								else
								{
									this.hx.g(targetItem.c().Left);
								}
							}
						}
					}
					else
					{
						// Dropping inside gn but not on an item appends hw to the end of ig's
						// items and clears hx.
						this.hx = null;

						ButtonBarGroup sourceGroup = this.hw.mp.a();
						sourceGroup.Items.Remove(this.hw);

						ig.Items.Add(this.hw);
					}

					if (this.gy != -1)
					{
						this.a(null, (ButtonBarGroup)null);
					}
				}
			}
			else if (ib != null)
			{
				ButtonBarGroup targetGroup = b(point.X, point.Y);
				if (targetGroup != null)
				{
					bool wasSelected = false;
					// targetIndex is read before the removal. The dragged group ends at the
					// target's old index: with five groups, moving group 1 onto group 3 leaves it
					// after the target, while moving group 3 onto group 1 leaves it before it.
					int targetIndex = targetGroup.lk;

					// Selected is captured before the remove and insert and set again afterwards.
					if (ib.Selected)
					{
						wasSelected = true;
					}

					groups.mj = false;		//dont raise events while removing and inserting the object
					groups.Remove(ib);
					groups.Insert(targetIndex, ib);
					groups.mj = true;

					if (wasSelected)
					{
						ib.Selected = true;
					}
					this.hx = null;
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
				// Assigning the same value does nothing. A change calls a(false).
				if (defaultGroupImageIndex != value)
				{
					defaultGroupImageIndex = value;
					this.a(false);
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
					this.a(false);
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
					this.a(false);
				}
			}
		}

		#endregion

		#region Internal methods

		// Return the index of the group image from image list or -1 if not valid.
		private int b(ButtonBarGroup group)
		{
			// Lookup order: disabled index when the group or control is disabled, focus index when
			// lr is Focus or SelectedFocus, then ImageIndex, then defaultGroupImageIndex. An index counts only if it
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
						else if (group.lr == ItemState.Focus || group.lr == ItemState.SelectedFocus)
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
		private System.Drawing.Image c(ButtonBarGroup group)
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
					else if (group.lr == ItemState.Focus || group.lr == ItemState.SelectedFocus)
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
		private int b(ButtonBarItem item)
		{
			if (item.Image == null || item.Icon == null)
			{
				try
				{
					// The item counts as disabled when it, the control or ig is disabled.
					// LargeIcons reads largeImageList with the large indexes and defaultItemLargeImageIndex as default; other views
					// read smallImageList with the small indexes and defaultItemSmallImageIndex.
					if (!item.Enabled || !this.Enabled || !this.ig.Enabled)
					{
						if (this.ig.View == ButtonBarView.LargeIcons && this.largeImageList != null && item.LargeImageDisabledIndex >= 0 && item.LargeImageDisabledIndex < this.largeImageList.Images.Count)
						{
							return item.LargeImageDisabledIndex;
						}
						else if (this.ig.View == ButtonBarView.SmallIcons && this.smallImageList != null && item.SmallImageDisabledIndex >= 0 && item.SmallImageDisabledIndex < this.smallImageList.Images.Count)
						{
							return item.SmallImageDisabledIndex;
						}
					}
					else if (item.nk == ItemState.Focus || item.nk == ItemState.SelectedFocus)
					{
						if (this.ig.View == ButtonBarView.LargeIcons)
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

					if (this.ig.View == ButtonBarView.LargeIcons)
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
		private System.Drawing.Image c(ButtonBarItem item)
		{
			if (item.Image != null)
			{
				return item.Image;
			}
			try
			{
				if (!item.Enabled || !this.Enabled || !this.ig.Enabled)
				{
					if (this.ig.View == ButtonBarView.LargeIcons && this.largeImageList != null && item.LargeImageDisabledIndex >= 0 && item.LargeImageDisabledIndex < this.largeImageList.Images.Count)
					{
						return this.largeImageList.Images[item.LargeImageDisabledIndex];
					}
					else if (this.ig.View == ButtonBarView.SmallIcons && this.smallImageList != null && item.SmallImageDisabledIndex >= 0 && item.SmallImageDisabledIndex < this.smallImageList.Images.Count)
					{
						return this.smallImageList.Images[item.SmallImageDisabledIndex];
					}
				}
				else if (item.nk == ItemState.Focus || item.nk == ItemState.SelectedFocus)
				{
					if (this.ig.View == ButtonBarView.LargeIcons)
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

				if (this.ig.View == ButtonBarView.LargeIcons)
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
		private void a(System.Drawing.Graphics graphics, int index)
		{
			int position = 0;
			int oldLeft = this.gv;
			bool noHorzo = false;

			// In horizontal LargeIcons view the line is vertical, so positions are X values;
			// otherwise they are Y values.
			if (this.il == ButtonBarOrientation.Horizontal && this.ig.View == ButtonBarView.LargeIcons)
			{
				noHorzo = true;
			}

			// When hx is at index and hb is false, the line sits 8 px inside gn's leading edge.
			if (index == hx.ms && !hb)
			{
				if (!noHorzo)
				{
					position = gn.Top + 8;
				}
				else
				{
					position = gn.Left + 8;
				}
			}
			else if (index != -1)
			{
				if (!noHorzo)
				{
					if (!hb)
					{
						Rectangle bounds = this.ig.Items[index].c();

						position = bounds.Top;
						// SmallIcons narrows the line to the item's width minus 3 px on each side.
						// Horizontal SmallIcons draws it 3 px above the item's bottom.
						if (this.ig.View == ButtonBarView.SmallIcons)
						{
							this.gv = bounds.Left + 3;
							this.gw = bounds.Right - 3;
							if (il == ButtonBarOrientation.Horizontal)
							{
								position = bounds.Bottom - 3;
							}
						}

					}
					else
					{
						if (this.ig.View == ButtonBarView.LargeIcons)
						{
							position = this.ig.Items[index].b().Bottom;
						}
						else
						{
							Rectangle bounds = this.ig.Items[index].c();
							position = bounds.Bottom;

							this.gv = bounds.Left + 3;
							this.gw = bounds.Right - 3;
						}
					}
				}
				else
				{
					if (!hb)
					{
						if (this.ig.View == ButtonBarView.LargeIcons)
						{
							position = this.ig.Items[index].b().Left - 3;
						}
						else
						{
							position = this.ig.Items[index].c().Left - 3;
						}
					}
					else
					{
						if (this.ig.View == ButtonBarView.LargeIcons)
						{
							position = this.ig.Items[index].b().Right;
						}
						else
						{
							position = this.ig.Items[index].c().Right;
						}
					}
				}
			}
			else if (this.gu != -1)
			{
				if (!noHorzo)
				{
					// The erased strip is 20 px, starting 8 px before gu, and gu is clamped so the
					// strip never starts before gn. With gn.Top 100 and gu 103, the strip covers
					// 100 to 120.
					if (this.gu - 8 < this.gn.Top)
					{
						this.gu = this.gn.Top + 8;
					}
					this.Invalidate(new System.Drawing.Rectangle(this.gn.Left, this.gu - 8, this.gn.Width, 20));
				}
				else
				{
					if (this.gu - 8 < this.gn.Left)
					{
						this.gu = this.gn.Left + 8;
					}
					this.Invalidate(new System.Drawing.Rectangle(this.gu - 8, this.gn.Top, 20, this.gn.Height));
				}
				this.gu = -1;
				return;
			}

			// When the position or gv has changed and a line is already drawn (gu not -1), this
			// call only erases the old strip, resets gu to -1 and returns. The new line is drawn
			// on the next call, once gu is -1.
			if (this.gu != position || this.gv != oldLeft)
			{
				if (this.gu != -1)
				{
					if (!noHorzo)
					{
						if (this.gu - 8 < this.gn.Top)
						{
							this.gu = this.gn.Top + 8;
						}
						this.Invalidate(new System.Drawing.Rectangle(this.gn.Left, this.gu - 8, this.gn.Width, 20));
					}
					else
					{
						if (this.gu - 8 < this.gn.Left)
						{
							this.gu = this.gn.Left + 8;
						}
						this.Invalidate(new System.Drawing.Rectangle(this.gu - 8, this.gn.Top, 20, this.gn.Height));
					}
					this.gu = -1;
					return;
				}

				// A computed position of 0 draws nothing.
				if (position != 0)
				{
					this.gu = position;
					this.b(graphics, this.gu, false);
				}
			}
		}

		#endregion
    }
}
