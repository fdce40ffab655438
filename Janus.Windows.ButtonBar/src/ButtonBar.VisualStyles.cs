using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Janus.Windows.ButtonBar.Design;
using Janus.Windows.ButtonBar.Internal;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents a Office 2003 style control.
	/// </summary>
	public partial class ButtonBar : System.Windows.Forms.Control, IButtonBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		#region Events

		#region GroupClick / OnGroupClick

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Raises the event that is fired when a ButtonBarGroup has been clicked.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnGroupClick(GroupEventArgs e)
		{
			// Events[key] is null when nobody subscribed. The handler is read into a local and
			// checked before it is invoked.
			GroupEventHandler eh = (GroupEventHandler)Events[ClickSwitchGroupEvent];
			if (eh != null)
				eh(this, e);
		}
		#endregion

		/// <summary>
		/// Event fired everytime a ButtonBarGroup is renamed.
		/// </summary>
		[Description("Event fired when the user renamed a ButtonBarGroup.")]
		public event GroupEventHandler GroupRenamed
		{
			add
			{
				// Each event stores its handlers in the control's EventHandlerList under its own
				// key, so an event with no subscribers keeps no delegate field.
				Events.AddHandler(GroupRenamedEvent, value);
			}
			remove
			{
				Events.RemoveHandler(GroupRenamedEvent, value);
			}
		}

		#region OnGroupRenamed

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Fires the GroupRenamed event.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnGroupRenamed(GroupEventArgs e)
		{
			GroupEventHandler eh = (GroupEventHandler)Events[GroupRenamedEvent];
			if (eh != null)
				eh(this, e);
		}

		#endregion

		/// <summary>
		/// Event fired everytime a ButtonBarItem is renamed.
		/// </summary>
		[Description("Event fired when the user renamed a ButtonBarItem.")]
		public event ItemEventHandler ItemRenamed
		{
			add
			{
				Events.AddHandler(ItemRenamedEvent, value);
			}
			remove
			{
				Events.RemoveHandler(ItemRenamedEvent, value);
			}
		}

		#region OnItemRenamed

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Fires the ItemRenamed event.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnItemRenamed(ItemEventArgs e)
		{
			ItemEventHandler eh = (ItemEventHandler)Events[ItemRenamedEvent];
			if (eh != null)
				eh(this, e);
		}

		#endregion

		/// <summary>
		/// Event fired when an area of the ButtonBar is being Drawn.
		/// </summary>
		public event DrawButtonBarAreaEventHandler DrawButtonBarArea
		{
			add
			{
				Events.AddHandler(DrawButtonBarAreaEvent, value);
			}
			remove
			{
				Events.RemoveHandler(DrawButtonBarAreaEvent, value);
			}
		}

		#region OnDrawButtonBarArea

		/// <summary>
		/// Fires the DrawButtonBarArea
		/// </summary>
		protected virtual void OnDrawButtonBarArea(DrawButtonBarAreaEventArgs e)
		{
			DrawButtonBarAreaEventHandler eh = (DrawButtonBarAreaEventHandler)Events[DrawButtonBarAreaEvent];
			if (eh != null)
				eh(this, e);
		}
		#endregion

		/// <summary>
		/// Occurs after a layout is loaded.
		/// </summary>
		[Description("Occurs after a layout is loaded.")]
		public event EventHandler LayoutLoad
		{
			add
			{
				Events.AddHandler(LayoutLoadEvent, value);
			}
			remove
			{
				Events.RemoveHandler(LayoutLoadEvent, value);
			}
		}

		#region OnLayoutLoad

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Fires the LayoutLoad event after a layout has been loaded.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnLayoutLoad(EventArgs e)
		{
			EventHandler eh = (EventHandler)Events[LayoutLoadEvent];
			if (eh != null)
				eh(this, e);

		}
		#endregion

		/// <summary>
		/// Occurs after the CurrentLayout property has changed.
		/// </summary>
		[Description("Occurs after the CurrentLayout property has changed.")]
		public event EventHandler CurrentLayoutChanged
		{
			add
			{
				Events.AddHandler(CurrentLayoutChangedEvent, value);
			}
			remove
			{
				Events.RemoveHandler(CurrentLayoutChangedEvent, value);
			}
		}

		#region OnCurrentLayoutChanged

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Fires OnCurrentLayoutChanged when the CurrentLayout has been successfully changed.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnCurrentLayoutChanged(EventArgs e)
		{
			EventHandler eh = (EventHandler)Events[CurrentLayoutChangedEvent];
			if (eh != null)
				eh(this, e);

		}
		#endregion

		/// <summary>
		/// Occurs before the CurrentLayout property changes.
		/// </summary>
		[Description("Occurs before the CurrentLayout property changes")]
		public event CancelEventHandler CurrentLayoutChanging
		{
			add
			{
				Events.AddHandler(CurrentLayoutChangingEvent, value);
			}
			remove
			{
				Events.RemoveHandler(CurrentLayoutChangingEvent, value);
			}
		}

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Fires the CurrentLayoutChanging event before the CurrentLayout changes.
		/// </summary>
		/// -----------------------------------------------------------------------------
		protected virtual void OnCurrentLayoutChanging(CancelEventArgs e)
		{
			// Handlers may set e.Cancel. The caller has to read it after this returns and skip the
			// layout change when it is set.
			CancelEventHandler eh = (CancelEventHandler)Events[CurrentLayoutChangingEvent];
			if (eh != null)
				eh(this, e);
		}
		#endregion

		#region Group Painting

		/// <summary>
		/// Paints the HeaderArea of the ButtonBar
		/// </summary>
		private void PaintHeaderArea(Graphics grfx, Rectangle clipRectangle, ButtonBarFormatStyle style)
		{
			if (!headerGroupVisible)
				return;
			bool handled = false;
			// When true, each header is first offered to DrawButtonBarArea handlers. Default
			// painting runs only while handled is false.
			bool onlyHandleOwnerDrawnArea = IsOwnerDrawnArea(OwnerDrawnArea.GroupHeader);

			ButtonBarFormatStyle r4 = style.Merge(groupsFormatStyle);

			foreach (ButtonBarGroup group in groups)
			{
				if (!group.Visible)
					continue;

				// Groups whose bounds miss the invalidated area are skipped, so a partial repaint
				// touches only the headers it covers.
				Rectangle intersectionRectangle = Rectangle.Intersect(clipRectangle, group.Bounds);
				if (intersectionRectangle.Width <= 0 || intersectionRectangle.Height <= 0)
					continue;

				// The group's own FormatStyle is layered over the shared header style r4.
				ButtonBarFormatStyle r8 = r4.Merge(group.FormatStyle);

				if (onlyHandleOwnerDrawnArea)
				{
					DrawButtonBarAreaEventArgs e = new DrawButtonBarAreaEventArgs(grfx, this, ButtonBarArea.GroupHeader, group.Bounds, group);
					OnDrawButtonBarArea(e);
					handled = e.Handled;
				}
				if (!handled)
					DrawGroup(grfx, group, group.Bounds, r8, true);

				// A per-group style is passed to DisposeResources() only when it differs from r4, so the shared
				// header style survives the loop. r4 is handled the same way after the loop.
				if (r8 != r4)
					r8.DisposeResources();
			}

			if (r4 != style)
				r4.DisposeResources();
		}

		/// <summary>
		/// Paints the ItemArea of the ButtonBar
		/// </summary>
		private void PaintItemArea(Graphics grfx, Rectangle clipRectangle, ButtonBarFormatStyle style)
		{
			// Returning here keeps SelectedGroup from being read below when there are no groups.
			if (Groups.Count <= 0)
				return;

			Region oldClip;
			Region myReg;

			// The clip is replaced for the duration of item painting and restored at the end.
			// myReg is disposed only after grfx.Clip no longer uses it.
			oldClip = grfx.Clip;	//Save the current clipping
			myReg = new Region(clientArea);  //There are no clipping so we create one
			grfx.Clip = myReg;

			bool onlyHandleOwnerDrawnBackground = false;
			bool onlyHandleOwnerDrawnItems = false;
			bool handled = false;

			//Check if the control has OwnerDraw for the Background Area
			onlyHandleOwnerDrawnBackground = IsOwnerDrawnArea(OwnerDrawnArea.GroupBackground);

			//Check if the control has OwnerDraw for the Items Area
			onlyHandleOwnerDrawnItems = IsOwnerDrawnArea(OwnerDrawnArea.Items);

			//Styles
			ButtonBarFormatStyle groupStyle = style.Merge(groupsBackgroundFormatStyle);
			groupStyle = groupStyle.Merge(SelectedGroup.BackgroundFormatStyle);

			ButtonBarFormatStyle itemGroupFormatStyle = new ButtonBarFormatStyle(itemsFormatStyle);
			if (itemGroupFormatStyle.ForeColor.IsEmpty)
				itemGroupFormatStyle.ForeColor = style.ForeColor;

			ButtonBarFormatStyle groupItemsFormatStyle = itemGroupFormatStyle.Merge(SelectedGroup.ItemsFormatStyle);

			//Draw background space for items.
			//If the control is Fixed don't take into account the navigation toolbars
			if (activeGroupIsLast)
			{
				Rectangle rec = clientArea;
				if (orientation == ButtonBarOrientation.Horizontal)
				{
					// With the activeGroupIsLast setting, the background reaches workArea's far edge instead of
					// stopping at clientArea. For example, clientArea.Left 10 and workArea.Right 200 give a rec width of
					// 190.
					rec.Width = workArea.Right - clientArea.Left;
				}
				else
				{
					rec.Height = workArea.Bottom - clientArea.Top;
				}
				myReg.Dispose();
				myReg = new Region(rec);
				grfx.Clip = myReg;
				if (onlyHandleOwnerDrawnBackground)
				{
					DrawButtonBarAreaEventArgs e = new DrawButtonBarAreaEventArgs(grfx, this, ButtonBarArea.GroupBackground, rec, null);
					OnDrawButtonBarArea(e);
					handled = e.Handled;
				}
				if (!handled)
					DrawControlBackground(grfx, rec, groupStyle.GetBackBrush(rec), clipRectangle);
				myReg.Dispose();
				// The clip is set back to clientArea before any item is drawn, so items never paint past
				// clientArea even though the background did.
				myReg = new Region(clientArea);
				grfx.Clip = myReg;
			}
			else
			{
				if (onlyHandleOwnerDrawnBackground)
				{
					DrawButtonBarAreaEventArgs e = new DrawButtonBarAreaEventArgs(grfx, this, ButtonBarArea.GroupBackground, clientArea, null);
					OnDrawButtonBarArea(e);
					handled = e.Handled;
				}
				if (!handled)
					DrawControlBackground(grfx, clientArea, groupStyle.GetBackBrush(clientArea), clipRectangle);
			}

			// The background's handled value must not carry over into the item loops.
			handled = false;

			Rectangle rec2 = Rectangle.Intersect(clipRectangle, clientArea);
			// In SmallIcons only the image rectangle Boundaries is tested. Other views also test the text
			// rectangle TextBounds, so an item whose text alone lies in the invalidated area is still
			// repainted.
			if (activeGroup.View == ButtonBarView.SmallIcons)
			{
				foreach (ButtonBarItem item in activeGroup.Items)
				{
					if (!item.Visible)
					{
						// Hidden items get empty rectangles so stale bounds are not reused. An
						// empty rectangle never intersects the clip, so they are skipped.
						item.Boundaries = Rectangle.Empty;
						item.TextBounds = Rectangle.Empty;
						item.ImageBoundaries = Rectangle.Empty;
						continue;
					}
					Rectangle itemRect = Rectangle.Intersect(rec2, item.Boundaries);

					if (itemRect.IsEmpty)
						continue;

					ButtonBarFormatStyle itemStyle = groupItemsFormatStyle.Merge(item.FormatStyle);

					if (onlyHandleOwnerDrawnItems)
					{
						DrawButtonBarAreaEventArgs e = new DrawButtonBarAreaEventArgs(grfx, this, ButtonBarArea.Item, item.Boundaries, item);
						OnDrawButtonBarArea(e);
						handled = e.Handled;
					}
					if (!handled)
						DrawItem(grfx, item, item.Boundaries, itemStyle, true);

					if (itemStyle != groupItemsFormatStyle)
						itemStyle.DisposeResources();
				}
			}
			else
			{
				foreach (ButtonBarItem item in activeGroup.Items)
				{
					if (!item.Visible)
					{
						item.Boundaries = Rectangle.Empty;
						item.TextBounds = Rectangle.Empty;
						item.ImageBoundaries = Rectangle.Empty;
						continue;
					}
					// Union covers image and text. If only the text is invalidated, the item is
					// still redrawn.
					Rectangle itemRect = Rectangle.Intersect(rec2, Rectangle.Union(item.Boundaries, item.TextBounds));

					if (itemRect.IsEmpty)
						continue;

					ButtonBarFormatStyle itemStyle = groupItemsFormatStyle.Merge(item.FormatStyle);

					if (onlyHandleOwnerDrawnItems)
					{
						DrawButtonBarAreaEventArgs e = new DrawButtonBarAreaEventArgs(grfx, this, ButtonBarArea.Item, item.Boundaries, item);
						OnDrawButtonBarArea(e);
						handled = e.Handled;
					}
					if (!handled)
						PaintItem(grfx, item, itemStyle, true);

					if (itemStyle != groupItemsFormatStyle)
						itemStyle.DisposeResources();
				}
			}

			//Destroy style objects
			if (groupItemsFormatStyle != itemGroupFormatStyle)
				groupItemsFormatStyle.DisposeResources();

			if (itemGroupFormatStyle != style)
				itemGroupFormatStyle.DisposeResources();
			//Bring back clipping
			grfx.Clip = oldClip;
			myReg.Dispose();
			myReg = null;
		}
		#endregion

		#region Private members

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// This method returns the first visible item of a specific group.
		/// </summary>
		/// <param name="itemGroup">A group.</param>
		/// <returns>A ButtonBarItem object, It is the first visible item in the group.</returns>
		/// -----------------------------------------------------------------------------
		private ButtonBarItem GetFirstVisibleItem(ButtonBarGroup itemGroup)
		{
			if (itemGroup == null)
				return null;

			foreach (ButtonBarItem newItem in itemGroup.Items)
			{
				if (newItem.Visible)
					return newItem;
			}
			return null;
		}

		#region Last visible item

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// This method returns the last visible item of a specific group.
		/// </summary>
		/// <param name="itemGroup">A group.</param>
		/// <returns>A ButtonBarItem object, It is the last visible item in the group.</returns>
		/// -----------------------------------------------------------------------------
		private ButtonBarItem GetLastVisibleItem(ButtonBarGroup itemGroup)
		{
			if (itemGroup == null)
				return null;

			for (int i = itemGroup.Items.Count - 1; i >= 0; i--)
			{
				ButtonBarItem newItem = itemGroup.Items[i];
				if (newItem.Visible)
					return newItem;
			}
			return null;
		}

		#endregion

		#region Next visible item

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Returns the next visible item of the selected group after a specific position.
		/// </summary>
		/// <param name="index">Specifies the index of the lastly item referred.</param>
		/// <returns>A ButtonBarItem object.</returns>
		/// -----------------------------------------------------------------------------
		private ButtonBarItem GetNextVisibleItem(int index)
		{
			ButtonBarGroup grp = activeGroup;
			if (grp == null)
				return null;

			for (int i = index + 1; i < grp.Items.Count; i++)
			{
				ButtonBarItem item = grp.Items[i];
				if (item.Visible)
					return item;
			}
			return null;
		}

		#endregion

		#region Previous visible item

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Returns the previous visible item of the selected group before a specific position.
		/// </summary>
		/// <param name="index">Specifies the index of the lastly item referred.</param>
		/// <returns>A ButtonBarItem object.</returns>
		/// -----------------------------------------------------------------------------
		private ButtonBarItem GetPreviousVisibleItem(int index)
		{
			ButtonBarGroup grp = activeGroup;
			if (grp == null)
				return null;

			for (int i = index - 1; i >= 0; i--)
			{
				ButtonBarItem item = grp.Items[i];
				if (item.Visible)
					return item;
			}
			return null;
		}
		#endregion

		#region Navigation buttons
		/// <summary>
		/// Shows or hides the two scroll buttons primaryHelper and secondaryHelper. Both are hidden when clientArea has no height
		/// (vertical) or no width (horizontal).
		/// </summary>
		private void ShowScrollButtons()
		{
			ButtonBarItem firstItem = GetFirstVisibleItem(activeGroup);
			ButtonBarItem lastItem = GetLastVisibleItem(activeGroup);

			if (orientation == ButtonBarOrientation.Vertical)
			{
				if (clientArea.Height <= 0)
				{
					primaryHelper.SetButtonVisible(false);
					secondaryHelper.SetButtonVisible(false);
				}
				else
				{
					//If the image of the selected item is outside the ClientRectangle
					//show the Up Button
					if (firstVisibleItem == null || firstItem == null || (firstVisibleItem.Index == firstItem.Index &&
						firstVisibleItem.Boundaries.Top >= clientArea.Top))
					{
						primaryHelper.SetButtonVisible(false);
					}
					else
					{
						primaryHelper.SetButtonVisible(true);
					}

					if (activeGroup != null && lastItem != null)
					{
						//If the image of the selected item is outside the ClientRectangle
						//show the Down Button
						if (activeGroup.View == ButtonBarView.LargeIcons)
						{
							//for Large icons
							if (firstVisibleItem == null)
							{
								secondaryHelper.SetButtonVisible(false);
								// The return leaves primaryHelper as already set above. Only secondaryHelper is forced
								// off.
								return;
							}

							// In LargeIcons the text rectangle lies below the image, so the last
							// item's text bottom decides. The button is also hidden when firstVisibleItem is
							// already the last item.
							if (lastItem.TextBounds.Bottom <= clientArea.Bottom || firstVisibleItem.Index == lastItem.Index)
								secondaryHelper.SetButtonVisible(false);
							else
								secondaryHelper.SetButtonVisible(true);
						}
						else
						{
							//for Small Icons
							if (lastItem.Boundaries.Bottom <= clientArea.Bottom)
								secondaryHelper.SetButtonVisible(false);
							else
								secondaryHelper.SetButtonVisible(true);
						}
					}
					else
					{
						secondaryHelper.SetButtonVisible(false);
					}
				}
			}
			else
			{
				if (clientArea.Width <= 0)
				{
					primaryHelper.SetButtonVisible(false);
					secondaryHelper.SetButtonVisible(false);
				}
				else
				{
					//If the image of the selected item is outside the ClientRectangle
					//show the Left Button
					if (firstVisibleItem == null || firstItem == null || (firstVisibleItem.Index == firstItem.Index && firstVisibleItem.Boundaries.Left >= clientArea.Left))
					{
						primaryHelper.SetButtonVisible(false);
					}
					else
					{
						primaryHelper.SetButtonVisible(true);
					}

					if (activeGroup != null && activeGroup.Items.Count > 0)
					{
						//If the image of the last item is outside the ClientRectangle
						//show the Right Button
						lastItem = GetLastVisibleItem(activeGroup);
						if (lastItem != null)
						{
							// There is a 10 px slack. If the last image ends at 95 and clientArea.Right is
							// 100, then 105 > 100, so the right button can still show.
							if (lastItem.Boundaries.Right + 10 <= clientArea.Right || this.firstVisibleItem == lastItem)
							{
								secondaryHelper.SetButtonVisible(false);
							}
							else if (this.firstVisibleItem == null)
							{
								secondaryHelper.SetButtonVisible(false);
							}
							else if (lastItem.Boundaries.Left != this.firstVisibleItem.Boundaries.Left)
							{
								secondaryHelper.SetButtonVisible(true);
							}
							else
							{
								secondaryHelper.SetButtonVisible(false);
							}
						}
						else
						{
							secondaryHelper.SetButtonVisible(false);
						}
					}
					else
					{
						secondaryHelper.SetButtonVisible(false);
					}
				}
			}
		}
		#endregion

		#region Visual style assignment

		#region Format style

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Assigns the ButtonBarStyle to a particular style.
		/// </summary>
		/// <param name="s">A ButtonBarFormatStyle object to set the style.</param>
		/// <param name="p">The VisualStyle to apply to the format style.</param>
		/// -----------------------------------------------------------------------------
		private void ApplyVisualStyle(ButtonBarFormatStyle s, VisualStyle p)
		{
			// A style already at p is left untouched. Any VisualStyle other than Office2003 maps
			// to the Office2000 ButtonBarStyle.
			if (s.visualStyle != p)
			{
				if (p == VisualStyle.Office2003)
					s.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
				else
					s.ApplyButtonBarStyle(ButtonBarStyle.Office2000);
			}
		}
		#endregion

		#region Themed area

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Updates the format styles of a themed area to its VisualStyle.
		/// </summary>
		/// <param name="ca">The themed area to update.</param>
		/// -----------------------------------------------------------------------------
		internal void UpdateThemedArea(ThemedArea ca)
		{
			// Border needs no format style update. It returns early, so the later Border case
			// never runs.
			if (ca == ThemedArea.Border)
			{
				RefreshLayout(false);
				return;
			}

			VisualStyle vs = GetVisualStyle(ca);
			switch (ca)
			{
				case ThemedArea.Background:
					ApplyVisualStyle(GroupsBackgroundFormatStyle, vs);
					break;

				case ThemedArea.Groups:
					ApplyVisualStyle(GroupsFormatStyle, vs);
					ApplyVisualStyle(HoverGroupFormatStyle, vs);
					RefreshLayout(false);
					break;

				case ThemedArea.Items:
					ApplyVisualStyle(HoverItemFormatStyle, vs);
					ApplyVisualStyle(SelectedItemFormatStyle, vs);
					ApplyVisualStyle(ItemsFormatStyle, vs);
					break;

				case ThemedArea.Border:
					RefreshLayout(false);
					break;
			}
		}
		#endregion

		#endregion

		#region Control painting

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Paints the background and border of the control.
		/// </summary>
		/// <param name="grfx">The graphics object.</param>
		/// <param name="clipRectangle">The clip rectangle.</param>
		/// <param name="b">Specifies whether the items and group headers are painted.</param>
		/// -----------------------------------------------------------------------------
		private void PaintControl(Graphics grfx, Rectangle clipRectangle, bool b)
		{
			ButtonBarFormatStyle ControlAreaStyle = this.CreateDefaultFormatStyle();

			System.Drawing.Rectangle rec = base.ClientRectangle;
			VisualStyle vs = GetVisualStyle(ThemedArea.Background);

			#region Paint the background

			//Draw the background space
			if (this.IsThemed(ThemedArea.Background))
			{
				// scrollHelper is created once, from the first four images of internalImageList, and reused by the border
				// and item painting.
				if (scrollHelper == null)
					scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1], internalImageList.Images[2], internalImageList.Images[3]);
				float Angle = 0f;
				if (orientation == ButtonBarOrientation.Horizontal)
					Angle = 90f;
				// The brush spans the whole client area while only clipRectangle is filled, so a
				// partial repaint lines up with the rest of the gradient. An angle of 90 turns it
				// for horizontal orientation.
				System.Drawing.Brush backgroundBrush = scrollHelper.CreateBackgroundBrush(base.ClientRectangle, vs, Angle);
				if (backgroundBrush != null)
				{
					grfx.FillRectangle(backgroundBrush, clipRectangle);
					backgroundBrush.Dispose();
					backgroundBrush = null;
				}
			}
			else
			{
				ButtonBarFormatStyle s = new ButtonBarFormatStyle(GroupsBackgroundFormatStyle);
				if (s.BackColor.IsEmpty)
					s.BackColor = this.BackColor;

				System.Drawing.Brush backgroundBrush = s.GetBackBrush(base.ClientRectangle);
				if (backgroundBrush != null)
				{
					grfx.FillRectangle(backgroundBrush, clipRectangle);
					// In this branch the brush comes from s, so s.DisposeResources() is called rather than
					// disposing the brush directly.
					s.DisposeResources();
				}
			}
			#endregion

			// workArea holds the client area, then the area inside the border while content paints, then
			// the client area again before the final border pass.
			workArea = rec;

			Janus.Windows.ButtonBar.BorderStyle borderStyle = Janus.Windows.ButtonBar.BorderStyle.Light3D;
			if (this.IsThemed(ThemedArea.Border) && BorderStyleInternal != Janus.Windows.ButtonBar.BorderStyle.None)
			{
				if (scrollHelper == null)
					scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1], internalImageList.Images[2], internalImageList.Images[3]);
				// For a themed border nothing is drawn yet. The content area shrinks by 1 px per
				// side, e.g. 200x400 at (0,0) becomes 198x398 at (1,1).
				rec.Inflate(-1, -1);
			}
			else
			{
				if (BorderStyleInternal == Janus.Windows.ButtonBar.BorderStyle.Standard)
				{
					borderStyle = Janus.Windows.ButtonBar.BorderStyle.Standard;
				}
				else if (BorderStyleInternal == Janus.Windows.ButtonBar.BorderStyle.Flat)
				{
					borderStyle = Janus.Windows.ButtonBar.BorderStyle.Flat;
				}

				if (BorderStyleInternal != Janus.Windows.ButtonBar.BorderStyle.None)
				{
					gradientBrush.BackColor = this.BackColor;
					gradientBrush.SelectedColor = this.flatBorderColor;

					rec = gradientBrush.DrawBorder(grfx, base.ClientRectangle, borderStyle);
				}
			}

			workArea = rec;

			if (b)
			{
				// Each of these calls runs only while its flag is false. The flag is set right
				// after, so later paints skip the call until something clears the flag.
				if (!controlAreaPainted)
				{
					LayoutGroups(grfx, ControlAreaStyle);
					controlAreaPainted = true;
				}
				if (!groupsBackgroundPainted)
				{
					ArrangeGroup(grfx, activeGroup, ControlAreaStyle);
					groupsBackgroundPainted = true;
				}
				// The items area is painted only for a selected group that is not a Container.
				// Headers are painted afterwards so they sit over the item background.
				if (activeGroup != null && !activeGroup.Container)
					this.PaintItemArea(grfx, clipRectangle, ControlAreaStyle);
				PaintHeaderArea(grfx, clipRectangle, ControlAreaStyle);
			}

			// Borders are painted after the content, so they end up over any header or item
			// reaching the control edge.
			rec = base.ClientRectangle;
			workArea = rec;

			if (this.IsThemed(ThemedArea.Border) && BorderStyleInternal != Janus.Windows.ButtonBar.BorderStyle.None)
			{
				if (GetVisualStyle(ThemedArea.Border) == VisualStyle.Office2003)
				{
					Pen linePen = new Pen(scrollHelper.office2003Border);
					rec = PaintHelper.DrawBorder(grfx, linePen, rec);
					linePen.Dispose();
					linePen = null;
				}
				else
				{
					rec = PaintHelper.DrawBorder(grfx, scrollHelper.GetButtonBorderPen(), rec);
				}
			}
			else if (BorderStyleInternal != Janus.Windows.ButtonBar.BorderStyle.None)
			{
				gradientBrush.BackColor = this.BackColor;
				gradientBrush.SelectedColor = this.flatBorderColor;

				rec = gradientBrush.DrawBorder(grfx, base.ClientRectangle, borderStyle);
			}

			workArea = rec;
			ControlAreaStyle.DisposeResources();
		}
		#endregion
		#endregion

		#region Public members

		#region BackgroundImageDrawMode

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Specifies how the background image of the ButtonBar is drawn.
		/// </summary>
		/// -----------------------------------------------------------------------------
		[DefaultValue(ImageDrawMode.Stretched), Description("Specifies how the background image of the ButtonBar is drawn.")]
		public ImageDrawMode BackgroundImageDrawMode
		{
			get { return imageDrawMode; }
			set
			{
				// Values cast from undefined integers are rejected with
				// InvalidEnumArgumentException instead of being stored.
				if (!Enum.IsDefined(typeof(ImageDrawMode), value))
					throw new InvalidEnumArgumentException();

				// Setting the same value does nothing. A change repaints only the clientArea area.
				if (value != imageDrawMode)
				{
					imageDrawMode = value;
					Invalidate(this.clientArea);
				}
			}
		}
		#endregion

		#region Visual styles

		#region SelectionArea

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Specifies which part of the ButtonBarItem objects will be selected when the mouse pointer moves over them.
		/// </summary>
		/// -----------------------------------------------------------------------------
		[DefaultValue(SelectionArea.Image), Description("Specifies which part of the ButtonBarItem objects will be selected when the mouse pointer moves over them.")]
		public SelectionArea SelectionArea
		{
			get { return selectionArea; }
			set
			{
				if (selectionArea != value)
				{
					selectionArea = value;
					InvalidateGroupsBackground();
				}
			}
		}

		#endregion

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Specifies the VisualStyle for a Themed Area.
		/// </summary>
		/// <param name="themedArea">The area to be painted.</param>
		/// <returns>The VisualStyle that will used to draw the specific area.</returns>
		/// -----------------------------------------------------------------------------
		internal VisualStyle GetVisualStyle(ThemedArea themedArea)
		{
			VisualStyle visualStyle = VisualStyle.Default;
			switch (themedArea)
			{
				case ThemedArea.Background:
					visualStyle = VisualStyleAreas.BackgroundStyle;
					break;
				case ThemedArea.Border:
					visualStyle = VisualStyleAreas.ControlBorderStyle;
					break;
				case ThemedArea.Groups:
					visualStyle = VisualStyleAreas.GroupsStyle;
					break;
				case ThemedArea.Items:
					visualStyle = VisualStyleAreas.ItemsStyle;
					break;
			}
			// A Default area style falls back to the control's VisualStyle. The VisualStyle setter
			// turns Default into Standard before storing it.
			if (visualStyle == VisualStyle.Default)
				visualStyle = this.VisualStyle;
			return visualStyle;
		}

		#region VisualStyleAreas

		/// <summary>
		/// Returns the ButtonBarAreasStyle object used to specify the Style for the areas in the ButtonBar control.
		/// </summary>
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		 Description("Returns the ButtonBarAreasStyle object used to specify the Style for the areas in the ButtonBar control.")]
		public ButtonBarVisualStyleAreas VisualStyleAreas
		{
			get { return visualStyleAreas; }
		}
		#endregion

		#region VisualStyle

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Specifies the the appearance for the ButtonBar control.
		/// </summary>
		/// -----------------------------------------------------------------------------
		[DefaultValue(VisualStyle.Standard), Description("Specifies the the appearance for the ButtonBar control.")]
		public VisualStyle VisualStyle
		{
			get { return visualStyle; }
			set
			{
				if (!Enum.IsDefined(typeof(VisualStyle), value))
					throw new InvalidEnumArgumentException();

				// Default is accepted but never stored. It is coerced to Standard.
				if (value == VisualStyle.Default)
					value = VisualStyle.Standard;

				if (visualStyle != value)
				{
					visualStyle = value;
					if (visualStyle == VisualStyle.Office2003)
					{
						SelectedItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
						HoverItemFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
						GroupsFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
						hoverGroupFormatStyle.ApplyButtonBarStyle(ButtonBarStyle.Office2003);
					}
					else
					{
						// style itself is rewritten, so after leaving Office2003 the Office2000 style
						// stays in style for later non-Office2003 settings.
						if (style == ButtonBarStyle.Office2003)
							style = ButtonBarStyle.Office2000;
						SelectedItemFormatStyle.ApplyButtonBarStyle(style);
						HoverItemFormatStyle.ApplyButtonBarStyle(style);
						GroupsFormatStyle.ApplyButtonBarStyle(style);
						hoverGroupFormatStyle.ApplyButtonBarStyle(style);
					}

					RefreshLayout(false);
				}
			}
		}

		#endregion

		#region ItemAppearance

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Indicates the appearance of the ButtonBarItem objects in the ButtonBar control.
		/// </summary>
		/// -----------------------------------------------------------------------------
		[DefaultValue(Janus.Windows.ButtonBar.ItemAppearance.PopUp), Description("Indicates the appearance of the ButtonBarItem objects in the ButtonBar control.")]
		public ItemAppearance ItemAppearance
		{
			get { return itemAppearance; }
			set
			{
				if (itemAppearance != value)
				{
					itemAppearance = value;
					this.Invalidate();
				}
			}
		}
		#endregion

		#region Item painting

		#region Item

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// This method paints a ButtonBarItem.
		/// </summary>
		/// <param name="grfx">The Graphics where the item is going to be drawn.</param>
		/// <param name="item">The ButtonBarItem to paint.</param>
		/// <param name="itemStyleToUse">The ButtonBarFormatStyle to use when painting the item.</param>
		/// <param name="drawItemName">Specifies wether the name of the item will drawn or not.</param>
		/// -----------------------------------------------------------------------------
		private void PaintItem(Graphics grfx, ButtonBarItem item, ButtonBarFormatStyle itemStyleToUse, bool drawItemName)
		{
			// In the SelectedFocus branch below, both variants are derived from itemStyleToUse.
			// Only the hoverItemFormatStyle variant is kept. The selectedItemFormatStyle variant is passed to DisposeResources() when it is a separate
			// object.
			bool itemSelected = false;
			bool itemFocused = false;
			bool hasUser32 = false;

			// Despite its name, this holds IsThemed(ThemedArea.Items). When true, the frame is painted
			// through scrollHelper or TooltipThemePainter instead of through it.
			bool onlyHandleOwnerDrawnArea = IsThemed(ThemedArea.Items);
			// An item counts as enabled only if the item, the control and the selected group are
			// all enabled. A disabled item never gets the selected or focused style.
			bool itemEnabled = item.Enabled && Enabled && activeGroup.Enabled;
			VisualStyle vs = GetVisualStyle(ThemedArea.Items);

			GroupAppearance groupAppearance = GroupAppearance.Flat;

			Rectangle imageRectangle = item.Boundaries;
			Rectangle imageToDraw = imageRectangle;

			//Create the rectangle to draw the image stretch
			if (selectionArea == SelectionArea.FullItem)
			{
				imageToDraw = item.ImageBoundaries;
			}
			else
			{
				imageToDraw.Inflate(-2, -2);
			}

			ButtonBarFormatStyle aux2 = itemStyleToUse;

			if (item.state == ItemState.Selected && itemEnabled)
			{
				aux2 = itemStyleToUse.Merge(selectedItemFormatStyle);
				hasUser32 = true;
				itemSelected = true;
			}
			else if (item.state == ItemState.Focus && itemEnabled)
			{
				aux2 = itemStyleToUse.Merge(hoverItemFormatStyle);
				itemFocused = true;
			}
			else if (item.state == ItemState.SelectedFocus)
			{
				if (itemEnabled)
				{
					// A disabled item in SelectedFocus sets no flags and keeps itemStyleToUse, so
					// it paints like an unselected item.
					ButtonBarFormatStyle aux3 = itemStyleToUse.Merge(selectedItemFormatStyle);
					aux2 = itemStyleToUse.Merge(hoverItemFormatStyle);
					if (aux2 != aux3)
						aux3.DisposeResources();
					itemFocused = true;
					hasUser32 = true;
					itemSelected = true;
				}
			}

			if (itemFocused || itemSelected)
			{
				// With Normal appearance, a focused or selected item gets a PopUp frame. Every
				// other case keeps Flat.
				if (itemAppearance == ItemAppearance.Normal)
					groupAppearance = GroupAppearance.PopUp;
			}

			if (!onlyHandleOwnerDrawnArea)
			{
				if (aux2.BackColor.IsEmpty)
				{
					gradientBrush.BackColor = GroupsBackgroundFormatStyle.BackColor;
					gradientBrush.SelectedColor = this.FlatBorderColor;
				}
				else
				{
					gradientBrush.BackColor = aux2.BackColor;
					gradientBrush.SelectedColor = System.Drawing.SystemColors.Highlight;
				}
				// If the colour is still empty after the choice above, for example because
				// GroupsBackgroundFormatStyle has no BackColor, the control's BackColor is used
				// instead.
				if (gradientBrush.BackColor.IsEmpty)
				{
					gradientBrush.BackColor = this.BackColor;
					gradientBrush.SelectedColor = this.FlatBorderColor;
				}
				gradientBrush.Draw(grfx, imageRectangle, itemFocused, hasUser32, groupAppearance, aux2);
			}
			else
			{
				if (vs == VisualStyle.Office2003)
				{
					if (itemFocused || itemSelected)
					{
						if (scrollHelper == null)
							scrollHelper = new ThemePainter(internalImageList.Images[0], internalImageList.Images[1], internalImageList.Images[2], internalImageList.Images[3]);
						scrollHelper.DrawHighlight(grfx, imageRectangle, itemFocused, itemSelected);
					}
				}
				else
				{
					TooltipThemePainter.DrawBackground(grfx, imageRectangle, itemFocused, itemSelected, itemEnabled, imageOffset);
				}
			}

			if (itemSelected)
			{
				// In Normal appearance or the themed branch, a selected image is shifted 1 px
				// right and down. With the 28x28 example it moves from (2,2) to (3,3).
				if (itemAppearance == ItemAppearance.Normal || onlyHandleOwnerDrawnArea)
					imageToDraw.Offset(1, 1);
			}

			Image image = GetItemImage(item);
			int imageIndex;
			// Only a focused, enabled item with focusedImageWithoutAlpha set takes the overload without an image index. Every
			// other item passes the index from GetItemImageIndex(item) and its enabled state.
			if (itemFocused && itemEnabled && focusedImageWithoutAlpha)
			{
				PaintHelper.DrawImage(grfx, item.Icon, image, imageToDraw);
			}
			else
			{
				imageIndex = GetItemImageIndex(item);
				PaintHelper.DrawImage(grfx, item.Icon, image, imageIndex, largeImageList, itemEnabled, imageToDraw, itemStyleToUse.BackColor);
			}

			if (drawItemName)
				PaintItemText(grfx, item, aux2, vs);

			// DisposeResources() is called only when aux2 was derived here, so the caller's itemStyleToUse is
			// never passed to it.
			if (aux2 != itemStyleToUse)
				aux2.DisposeResources();
		}
		#endregion


		#region Group text

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Paints the text of the ButtonBarGroup.
		/// </summary>
		/// <param name="grfx">Graphic where the text is going to be painted.</param>
		/// <param name="group">The group whose text is painted.</param>
		/// <param name="textRectangle">The rectangle that will contain the text.</param>
		/// <param name="stringFormat">A StringFormat to be used by the string.</param>
		/// <param name="groupStyle">Indicates the style in which the FontAppearance of the group is.</param>
		/// -----------------------------------------------------------------------------
		private void PaintGroupText(Graphics grfx, ButtonBarGroup group, System.Drawing.Rectangle textRectangle, System.Drawing.StringFormat stringFormat, ButtonBarFormatStyle groupStyle)
		{
			// This method disposes stringFormat. Callers must not use it after the call.
			stringFormat.LineAlignment = StringAlignment.Center;
			System.Drawing.Font textFont = groupStyle.GetFont(Font);

			if (!group.Enabled)
			{
				// Disabled text is shifted 1 px right and down and drawn through the helper with
				// the group's BackColor. The helper gets the flat variant when groupAppearance is Flat.
				textRectangle.Offset(1, 1);
				bool flatText = false;
				if (groupAppearance == GroupAppearance.Flat)
				{
					flatText = true;
				}
				DrawString(grfx, groupStyle.BackColor, group.Text, textFont, stringFormat, textRectangle, flatText, groupStyle.ForeColorAlphaMode);
			}
			else
			{
				// Enabled text is drawn only when the style yields a brush. Otherwise nothing is
				// drawn.
				if (groupStyle.ForeBrush != null)
				{
					grfx.DrawString(group.Text, textFont, groupStyle.ForeBrush, (RectangleF)textRectangle, stringFormat);
				}
			}
			stringFormat.Dispose();
			stringFormat = null;
		}
		#endregion

		#region Item text

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// Paints the text of the item, use the ButtonBarFormatStyle of the item.
		/// </summary>
		/// <param name="grfx">Graphic where the text is going to be painted.</param>
		/// <param name="item">The item whose text is painted.</param>
		/// <param name="itemFormatStyle">The style used to paint the text.</param>
		/// <param name="vs">The VisualStyle of the items.</param>
		/// -----------------------------------------------------------------------------
		private void PaintItemText(Graphics grfx, ButtonBarItem item, ButtonBarFormatStyle itemFormatStyle, VisualStyle vs)
		{

			bool nst = false;

			// The flat text variant is used for Flat appearance or the Office2003 items style.
			if (itemAppearance == ItemAppearance.Flat || vs == VisualStyle.Office2003)
				nst = true;

			System.Drawing.Rectangle textRectangle = item.TextBounds;
			System.Drawing.StringFormat stringFormat = new System.Drawing.StringFormat();
			System.Drawing.Font textFont = itemFormatStyle.GetFont(Font);

			stringFormat.Alignment = StringAlignment.Center;
			stringFormat.Trimming = StringTrimming.EllipsisCharacter;
			// LineLimit shows only whole lines. Together with EllipsisCharacter, a long name ends
			// in "..." instead of a clipped half line.
			stringFormat.FormatFlags |= StringFormatFlags.LineLimit;
			stringFormat.FormatFlags |= StringFormatFlags.FitBlackBox;

			// Text is drawn as disabled, in GrayText shifted by 1 px, if the item, the control or
			// the selected group is disabled.
			if (!item.Enabled || !Enabled || !activeGroup.Enabled)
			{
				textRectangle.Offset(1, 1);
				DrawString(grfx, System.Drawing.SystemColors.GrayText, item.Text, textFont, stringFormat, textRectangle, nst, itemFormatStyle.ForeColorAlphaMode);
			}
			else
			{
				if (itemFormatStyle.ForeBrush != null)
				{
					grfx.DrawString(item.Text, textFont, itemFormatStyle.ForeBrush, (RectangleF)textRectangle, stringFormat);
				}
			}
			stringFormat.Dispose();
			stringFormat = null;
		}
		#endregion

		#region System colors

		/// -----------------------------------------------------------------------------
		/// <summary>
		/// The control is invalidated when it receives this message.
		/// </summary>
		/// <param name="e">The event data.</param>
		/// -----------------------------------------------------------------------------
		protected override void OnSystemColorsChanged(EventArgs e)
		{
			// The hover and selected styles are reapplied from their buttonBarStyle values so they pick up the
			// new system colours. Invalidate(true) repaints child controls too.
			base.OnSystemColorsChanged(e);
			HoverGroupFormatStyle.ApplyButtonBarStyle(hoverGroupFormatStyle.buttonBarStyle);
			HoverItemFormatStyle.ApplyButtonBarStyle(HoverItemFormatStyle.buttonBarStyle);
			SelectedItemFormatStyle.ApplyButtonBarStyle(SelectedItemFormatStyle.buttonBarStyle);
			base.Invalidate(true);
		}
		#endregion

		#endregion 

		#endregion
		#endregion
	}
}
