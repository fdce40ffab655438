/*
 * Paints the time-line control: item boxes with their duration bars, images and captions; rows
 * with their indent strips, group headers and expander buttons; and grid lines. CreateBuffers
 * builds one merged style pair per item from the control-wide styles, the item's own styles and
 * every enabled format condition that matches. It then hands that pair to the internal
 * CreateExtraBuffer overload, which adds selection styling and draws the item. The three-argument
 * CreateExtraBuffer walks visibleRows from the top, paints group rows, row headers and indent
 * strips, and sets each row's bounds as it goes. EndInit finishes designer initialization by
 * rebinding data and applying the validated layout.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a time-line viewer. 
	/// </summary>
	public partial class TimeLine : ScrollableBase, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
	{
		#region Methods

		/// <summary>
		/// Paints every visible item whose bounds meet viewRectangle, first those in paintedItems, then
		/// those in paintedSelectedItems. Each item gets a freshly merged item style and item bar style.
		/// </summary>
		private void CreateBuffers(System.Drawing.Graphics g, 
			StringFormat stringFormat, 
			Rectangle viewRectangle)
		{
			// Item captions are placed against the bottom of their rectangle. LineAlignment is set
			// back to Center at the end, so callers that go on using this StringFormat see Center
			// again.
			stringFormat.LineAlignment = StringAlignment.Far;
			// These two base styles wrap the control-wide item and item-bar styles with the
			// resolved alpha settings. Each item starts from these same two objects, and Override
			// hands back the layered result.
			TimeLineFormatStyle newFormatStyle = new TimeLineFormatStyle(itemFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);
			TimeLineFormatStyle newItemBarFormatStyle = new TimeLineFormatStyle(ItemsBarFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);

			TimeLineFormatStyle tlfsItem;
			TimeLineFormatStyle tlfsItemBar;

			int imageIndex;
			Rectangle rMerged;
			int drawFromItem;

			TimeLineFormatStyle tlfsMerged;
			TimeLineFormatStyle tlfsItemBarMerged;
			Rectangle rectClient = this.ClientRectangle;
			// drawFromItem is the left edge passed on to CreateExtraBuffer. Images and captions of
			// items that start left of it are moved right to begin at this x.
			drawFromItem = GetItemsAreaLeft(rectClient.Left);
			foreach (TimeLineItem currentItem in paintedItems)
			{
				if (currentItem.Visible_)
				{
					// Items whose layout rectangle does not meet viewRectangle are skipped
					// entirely, so nothing is merged or drawn for them.
					rMerged = Rectangle.Intersect(viewRectangle, Utilities.ToRectangle(currentItem.proposedLayoutRectangle));
					if (!rMerged.IsEmpty)
					{
						// An imageIndex of -1 means no index has been chosen. GetImageToDraw then
						// falls back to the image field and to itemImageIndex.
						imageIndex = -1; //Reset value.
						tlfsItem = newFormatStyle;
						tlfsItemBar = newItemBarFormatStyle;
						if (currentItem.FormatStyle != null && !currentItem.FormatStyle.IsResourceEmpty())
						{
							tlfsItem = tlfsItem.Override(currentItem.FormatStyle);
						}
						if (currentItem.ItemBarFomatStyle != null && !currentItem.ItemBarFomatStyle.IsResourceEmpty())
						{
							tlfsItemBar = tlfsItemBar.Override(currentItem.ItemBarFomatStyle);
						}

						tlfsMerged = tlfsItem;
						tlfsItemBarMerged = tlfsItemBar;

						// Conditions are applied in collection order. A merging condition stacks
						// on whatever earlier matches produced. A non-merging one restarts from
						// the item's own style and drops earlier matches. Example: A (merge) and B
						// (no merge) both match, so the result is the item style overridden by B
						// only. A later match with an ImageIndex also replaces an earlier one's
						// index.
						foreach (TimeLineFormatCondition tlfsToMerge in formatConditions)
						{
							if (tlfsToMerge.Enabled)
							{
								if (tlfsToMerge.IsValid(currentItem))
								{

									if (tlfsToMerge.ImageIndex != -1)
									{
										imageIndex = tlfsToMerge.ImageIndex;
									}
									if (tlfsToMerge.AllowMerge)
									{
										tlfsMerged = tlfsMerged.Override(tlfsToMerge.FormatStyle);
										tlfsItemBarMerged = tlfsItemBarMerged.Override(tlfsToMerge.ItemsBarFormatStyle);
									}
									else
									{

										tlfsMerged = tlfsItem.Override(tlfsToMerge.FormatStyle);
										tlfsItemBarMerged = tlfsItemBar.Override(tlfsToMerge.ItemsBarFormatStyle);
									}
								}
							}
						}
						tlfsItem = tlfsMerged;
						tlfsItemBar = tlfsItemBarMerged;

						//This overrides the Conditional formatting (if any)
						if (currentItem.ImageIndex != -1)
						{
							imageIndex = currentItem.ImageIndex;
						}
						CreateExtraBuffer(g, 
							stringFormat, 
							currentItem, 
							imageIndex,
							drawFromItem, 
							tlfsItem,
							tlfsItemBar, 
							viewRectangle);
						
						// Clears what the styles cached while drawing this item. When nothing
						// overrode them, tlfsItem is the shared base style itself, so this also
						// clears the base style's cache before the next item.
						tlfsItem.ResetCache();
						tlfsItemBar.ResetCache();
					}
				}
			}

			// Selected items are painted in a second pass after all other items, so they are drawn
			// over any item they overlap.
			if (paintedSelectedItems != null && paintedSelectedItems.Count > 0)
			{
				foreach (TimeLineItem currentItem in paintedSelectedItems)
				{
					rMerged = Rectangle.Intersect(viewRectangle, Utilities.ToRectangle(currentItem.proposedLayoutRectangle));
					if (!rMerged.IsEmpty)
					{
						// Starts from the bare base styles. The item's own styles are layered
						// after the conditions further down.
						tlfsItem = newFormatStyle;
						tlfsItemBar = newItemBarFormatStyle;

						tlfsMerged = tlfsItem;
						tlfsItemBarMerged = tlfsItemBar;
						imageIndex = -1; //Reset value.
						foreach (TimeLineFormatCondition tlfsToMerge in formatConditions)
						{
							if (tlfsToMerge.Enabled)
							{
								if (tlfsToMerge.IsValid(currentItem))
								{
									if (tlfsToMerge.ImageIndex != -1)
									{
										imageIndex = tlfsToMerge.ImageIndex;
									}
									if (tlfsToMerge.AllowMerge)
									{
										tlfsMerged = tlfsMerged.Override(tlfsToMerge.FormatStyle);
										tlfsItemBarMerged = tlfsItemBarMerged.Override(tlfsToMerge.ItemsBarFormatStyle);
									}
									else
									{
										tlfsMerged = tlfsItem.Override(tlfsToMerge.FormatStyle);
										tlfsItemBarMerged = tlfsItemBar.Override(tlfsToMerge.ItemsBarFormatStyle);
									}
								}
							}
						}

						tlfsItem = tlfsMerged;
						tlfsItemBar = tlfsItemBarMerged;

						// In this loop the item's own styles are merged after the conditions, so
						// they win over conditional formatting. In the loop over paintedItems above, the
						// conditions are merged last and win over the item's styles.
						if (currentItem.FormatStyle != null && !currentItem.FormatStyle.IsResourceEmpty())
						{
							tlfsItem = tlfsItem.Override(currentItem.FormatStyle);
						}
						if (currentItem.ItemBarFomatStyle != null && !currentItem.ItemBarFomatStyle.IsResourceEmpty())
						{
							tlfsItemBar = tlfsItemBar.Override(currentItem.ItemBarFomatStyle);
						}

						if (currentItem.ImageIndex != -1)
						{
							imageIndex = currentItem.ImageIndex;
						}

						CreateExtraBuffer(g, 
							stringFormat, 
							currentItem, 
							imageIndex,
							drawFromItem, 
							tlfsItem,
							tlfsItemBar, 
							viewRectangle);

						tlfsItem.ResetCache();
						tlfsItemBar.ResetCache();
					}
				}
			}

			// Restores the alignment and clears the base styles' caches once every item has been
			// drawn.
			stringFormat.LineAlignment = StringAlignment.Center;
			newFormatStyle.ResetCache();
			newItemBarFormatStyle.ResetCache();
		}

		/// <summary>
		/// Fills the item's duration bar, ItemBarRectangle, with the item-bar style's back color
		/// brush and then its background image. CreateExtraBuffer calls it only for items with a
		/// positive Duration while the bar is shown.
		/// </summary>
		private void PaintItemBackground(System.Drawing.Graphics g, TimeLineItem currentItem, TimeLineFormatStyle tlfsItem, 
			Rectangle viewRectangle)
		{
			Rectangle rItemBounds = currentItem.ItemBarRectangle;
			Brush b = tlfsItem.GetBackColorBrush(rItemBounds);
            

			if (b != null)
			{
				g.FillRectangle(b, rItemBounds);
			}
			if (tlfsItem.BackgroundImage != null)
			{
				this.DrawBackgroundImage(g, rItemBounds, tlfsItem.BackgroundImage, tlfsItem.BackgroundImageDrawMode, viewRectangle);
			}
		}

		/// <summary>
		/// Draws one item in its proposed layout rectangle in a fixed order: background, then the
		/// optional duration bar, image, caption and border, so later parts paint over earlier
		/// ones. The style arguments arrive already merged, and only selection styling is added
		/// here. left is the items-area edge; the image and the caption are moved right so that
		/// neither begins before it.
		/// </summary>
		internal void CreateExtraBuffer(System.Drawing.Graphics g, 
			StringFormat stringFormat,
			TimeLineItem currentItem, 
			int imageIndex,
			int left, 
			TimeLineFormatStyle tlfsItem,
			TimeLineFormatStyle tlfsItemBar, 
			Rectangle viewRectangle)
		{
			
			Rectangle itemLocation = Utilities.ToRectangle(currentItem.proposedLayoutRectangle);
			// defaultItemLocation is the caption rectangle. It starts as the whole item rectangle
			// and is narrowed once an image has been drawn.
			Rectangle defaultItemLocation = itemLocation;
			// An unfocused control highlights selected items only with HighlightInactive. The
			// focused style selectedFormatStyle is used when the control has focus or when HideSelection is Never.
			if (currentItem.Selected == true)
			{
				if ((ContainsFocus == false) && (hideSelection != HideSelection.Highlight))
				{
					if (hideSelection == HideSelection.HighlightInactive)
					{
						tlfsItem = tlfsItem.Override(selectedInactiveFormatStyle);
					}
				}
				else
				{
					tlfsItem = tlfsItem.Override(selectedFormatStyle);
				}
			}
			Rectangle rItemBounds = Utilities.ToRectangle(currentItem.proposedLayoutRectangle);
			Brush backgroundColorBrush = tlfsItem.GetBackColorBrush(rItemBounds);
			// ForeColor is the fallback color for the text brush. A null brush leaves the caption
			// undrawn.
			Brush foreColorBrush = tlfsItem.GetForeColorBrush(this.ForeColor);

			if (backgroundColorBrush != null)
			{
				g.FillRectangle(backgroundColorBrush, rItemBounds);
			}

            if (tlfsItem.BackgroundImage != null)
			{
				this.DrawBackgroundImage(g, rItemBounds, tlfsItem.BackgroundImage, tlfsItem.BackgroundImageDrawMode, viewRectangle);
			}
			// The item bar is painted only for items with a positive Duration and only while showItemsDurationBar
			// is set.
			if (currentItem.Duration > TimeSpan.Zero && showItemsDurationBar)
			{
				PaintItemBackground(g, currentItem, tlfsItemBar, viewRectangle);
			}
			Image imageToDraw = GetImageToDraw(currentItem, imageIndex);

			if (imageToDraw != null)
			{
				System.Drawing.Size imageSize = imageToDraw.Size;
				// An image of an item that begins left of the items area is moved to that edge.
				// Example: item X 40 and width 100 with left 60 give an image rectangle at X 60
				// with width 80.
				if (itemLocation.Left < left)
				{
					itemLocation.Width -= (left - itemLocation.Left);
					itemLocation.X = left;
				}

				// The image is drawn only when it fits strictly inside the remaining width;
				// otherwise it is skipped and the caption keeps the whole rectangle. After
				// drawing, left and the caption rectangle move right by the image width plus a
				// 4-pixel gap. Example: a 16-pixel image at X 60 moves left to 80, and the caption
				// to X 60 with width 80.
				if (itemLocation.Width > imageSize.Width)
				{
					g.DrawImage(
						imageToDraw,
						itemLocation.X,
						itemLocation.Y + ((itemLocation.Height - imageSize.Height) / 2),
						imageSize.Width,
						imageSize.Height);
					left += imageSize.Width + 4;
					defaultItemLocation.X += (imageSize.Width + 4);
					defaultItemLocation.Width -= (imageSize.Width + 4);
				}
			}
			string caption = "";

			// A caption needs showLabel, a caption on the item and some width left after the
			// image. GenerateItemText builds the text.
			if (showLabel && currentItem.HasCaption && defaultItemLocation.Width > 0)
			{
				caption = GenerateItemText(currentItem);
				if (foreColorBrush != null)
				{
					// If the caption would still start left of left, it is cut back to that edge
					// and "..." is put in front of it. Example from above: a caption at X 60,
					// width 80, against left 80 becomes X 80, width 60.
					if (defaultItemLocation.Left < left)
					{
						defaultItemLocation.Width -= (left - defaultItemLocation.Left);
						defaultItemLocation.X = left;
						caption = "..." + caption;
					}
					if (defaultItemLocation.Width > 0)
					{

						g.DrawString(caption,
							tlfsItem.GetStyleFont(Font),
							foreColorBrush,
							defaultItemLocation,
							stringFormat);
					}
				}
			}


			// The border color comes from the item-bar style's BackColor. An ItemsLineStyle other
			// than Solid or SmallDots leaves itemPen null, and no border is drawn.
			Pen itemPen = null;
			if (ItemsLineStyle == ItemsLineStyle.Solid)
			{
				itemPen = new Pen(tlfsItemBar.BackColor);
			}
			else if (ItemsLineStyle == ItemsLineStyle.SmallDots)
			{
				itemPen = Utilities.CreateDottedPen(Color.Empty, tlfsItemBar.BackColor);
			}
            
			if (itemPen != null)
			{
				Utilities.DrawRectangleBorder(g, itemPen, Utilities.ToRectangle(currentItem.proposedLayoutRectangle));
				// The pen is created in this method, so it is disposed here once the border is
				// drawn.
				itemPen.Dispose();
				itemPen = null;
			}
            
		}

		/// <summary>
		/// Draws vertical lines every intervalWidth pixels, starting at columnWidth. Horizontal
		/// lines are drawn every RowHeight - 1 pixels from the top margin, the same step the row
		/// painter uses, so they fall on the row borders.
		/// </summary>
		private void DrawGrid(Graphics g, Rectangle r)
		{
			if (GridLines == GridLines.None)
			{
				return;
			}
			Pen pen = new Pen(gridLineColor);
			bool areaIsThemed = ShouldApplyTheme(ThemedArea.GridLines);
			// Without dragHelper there is nothing to take themed colors from, so the plain pen is used.
			if (areaIsThemed == true && dragHelper == null)
			{
				areaIsThemed = false;
			}
			VisualStyle visualStyle = this.GetVisualStyle(ThemedArea.GridLines);
			if (areaIsThemed == true)
			{
				pen = dragHelper.GetTabColorPen(visualStyle);
			}
			// The dot style is set on whichever pen is in use, themed or plain.
			if (this.GridLineStyle == GridLineStyle.SmallDots)
			{
				pen.DashStyle = DashStyle.Dot;
			}

			if (GridLines == GridLines.Vertical || GridLines == GridLines.Both)
			{
				// Example: columnWidth 100, intervalWidth 50 and r.Right 260 give lines at 100,
				// 150, 200 and 250.
				int currentPosition = (int)columnWidth;

				int top = r.Top + Margin + 1;
				int bottom = r.Bottom;

				// intervalWidth must be positive or this loop never ends.
				while (currentPosition <= r.Right)
				{
					g.DrawLine(pen, currentPosition, top, currentPosition, bottom);
					currentPosition += intervalWidth;
				}
			}


			if (GridLines == GridLines.Horizontal || GridLines == GridLines.Both)
			{
				int left = r.Left;
				// Example: Margin 2, r.Top 0 and RowHeight 20 give lines at 3, 22, 41 and so on,
				// up to r.Bottom.
				int currentPosition = Margin + 1 + r.Top;
				int right = r.Right;

				while (currentPosition <= r.Bottom)
				{
					g.DrawLine(pen, left, currentPosition, right, currentPosition);
					currentPosition = currentPosition + RowHeight - 1;
				}
			}
			pen.Dispose();
			pen = null;
		}

		/// <summary>
		/// Lays out and paints the rows in visibleRows order, and rowTop advances by RowHeight - 1
		/// for each painted row. Rows before topRow are scrolled out, and rows starting below the
		/// client area are off screen; both get empty bounds. A scrolled-out row whose header still
		/// reaches into the view gets that header drawn.
		/// </summary>
		private void CreateExtraBuffer(System.Drawing.Graphics g, 
			 StringFormat stringFormat,
			 Rectangle viewRectangle)
		{
			if (visibleRows == null || visibleRows.Count == 0)
			{
				return;
			}
			// The first row's top is the margin plus one pixel below the client top. startingY
			// keeps this value, so PaintRowHeader clamps headers of scrolled-out rows to it
			// instead of drawing them in the margin.
			int rowTop = Margin + this.ClientRectangle.Top + 1;
			int startingY = rowTop;
			RowInfo previousRow = null;
			bool groupRowIsThemed = ShouldApplyTheme(ThemedArea.GroupRows);
			bool rowHeaderIsThemed = ShouldApplyTheme(ThemedArea.RowHeader);
			// The default styles are built once per paint and shared by every row. The group-row
			// style's cache is reset at the end.
			TimeLineFormatStyle defaultRowHeaderStyle = new TimeLineFormatStyle(
				rowHeadersFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);

			TimeLineFormatStyle defaultGroupRowStyle = new TimeLineFormatStyle(
				groupRowFormatStyle, ResolvedAlpha, ResolvedBackColorAlphaMode, ResolvedForeColorAlphaMode);

			TimeLineGroup rowProperties = null;

			VisualStyle visualStyleGroupRow = GetVisualStyle(ThemedArea.GroupRows);
			VisualStyle visualStyleRowHeader = GetVisualStyle(ThemedArea.RowHeader);

			foreach (RowInfo currentRow in visibleRows)
			{
				// Once rowTop has passed the client bottom, every remaining row gets empty bounds.
				// The loop still visits them so that stale bounds are cleared.
				if (rowTop > ClientRectangle.Bottom)
				{
					currentRow.SetBounds(Rectangle.Empty);
				}
				else if (currentRow.NodeIndex >= topRow.NodeIndex)
				{
					if (currentRow.RowType == RowType.Group)
					{
						// The group definition used for this group row is picked by the Level of
						// the parent row's node.
						rowProperties = groups[currentRow.Parent.Node.Level];
						PaintGroupRow(g, ClientRectangle, rowTop, currentRow, 
							stringFormat, previousRow, groupRowIsThemed, 
							visualStyleGroupRow, rowProperties, defaultGroupRowStyle, viewRectangle);
					}
					else
					{
						// Inner rows are indented by groupIndent pixels per level.
						int left = this.ClientRectangle.Left + (groupIndent * currentRow.GroupIndex);
						//Dibujar RowHeader
						if (currentRow.GroupRow != null)
						{
							if (currentRow.GroupRowHeaderRectangle.IsEmpty == false)
							{
								// A record row's group header is drawn before the row's own
								// background, and only once its header rectangle has been laid
								// out.
								PaintRowHeader(g, rowTop, startingY, currentRow, currentRow.GroupRow, previousRow, stringFormat, rowHeaderIsThemed, visualStyleRowHeader, defaultRowHeaderStyle, viewRectangle);
							}
						}

						Rectangle innerRowRectangle =
							new Rectangle(left, rowTop, this.ClientRectangle.Width + left, RowHeight);
						currentRow.SetBounds(innerRowRectangle);


						// Record rows paint only the indent strip for their GroupIndex, with no
						// border.
						PaintRowBackground(g, ClientRectangle, currentRow, rowTop, currentRow.GroupIndex, groupRowIsThemed, defaultGroupRowStyle, false);
					}


					// Rows are stacked RowHeight - 1 apart, so adjacent rows overlap by one pixel
					// and share their border line.
					rowTop += RowHeight - 1;
					previousRow = currentRow;
				}
				else //no visible so (Empty): 
				{
					if (currentRow.GroupRow != null)
					{
						// maxY is how many row steps this header row spans. Example: RowHeight 20
						// and bounds height 57 give maxY 3. With this row at number 5 and topRow at
						// 6, it still reaches into the view, so its header is drawn 19 pixels
						// above the first row and rowTop is put back afterwards.
						int maxY = currentRow.GroupRowHeaderRectangle.Height / (RowHeight - 1);
						if (currentRow.NodeIndex + maxY > topRow.NodeIndex)
						{
							rowTop -= ((topRow.NodeIndex - currentRow.NodeIndex) * (RowHeight - 1));
							//Dibujar RowHeader
							if (currentRow.GroupRow != null)
							{
								if (currentRow.GroupRowHeaderRectangle.IsEmpty == false)
								{
									PaintRowHeader(g, rowTop, startingY, currentRow, 
										currentRow.GroupRow, previousRow, 
										stringFormat, rowHeaderIsThemed, visualStyleRowHeader,
										defaultRowHeaderStyle, viewRectangle);
								}
							}
							rowTop += (topRow.NodeIndex - currentRow.NodeIndex) * (RowHeight - 1);
						}
					}
					currentRow.SetBounds(Rectangle.Empty);
				}
			}

			// After the last painted row, a closing line is drawn one pixel below rowTop. This
			// happens only when grouping is on and that row is a record row. The themed pen is
			// disposed after this single use.
			if (previousRow != null && Groups.Count > 0 && previousRow.RowType == RowType.Record)
			{
				if (groupRowIsThemed)
				{
					VisualStyle visualStyleBottomLine = GetVisualStyle(ThemedArea.GroupRows);
					Pen bottomLinePen = dragHelper.GetTabColorPen(visualStyleBottomLine);
					g.DrawLine(bottomLinePen, ClientRectangle.Left, rowTop + 1, ClientRectangle.Width, rowTop + 1);
					bottomLinePen.Dispose();
					bottomLinePen = null;
				}
				else
				{
					g.DrawLine(System.Drawing.SystemPens.ControlDark, ClientRectangle.Left, rowTop + 1, ClientRectangle.Width, rowTop + 1);
				}
			}

			defaultGroupRowStyle.ResetCache();
		}

		/// <summary>
		/// Paints the indent strip at the left of a row nested at the given level. It fills the
		/// strip level * groupIndent wide with the group's style, or with the themed header brush,
		/// then draws vertical separators at the level boundaries. The pen is the themed one, black
		/// when hasBorder is set, or otherwise a darkened gradient or back color of formatStyle.
		/// Level 0 draws nothing.
		/// </summary>
		internal void PaintRowBackground(System.Drawing.Graphics g, Rectangle r, RowInfo currentRow, int top,
			int level, bool groupRowIsThemed, TimeLineFormatStyle formatStyle, bool hasBorder)
		{


			Pen pen = null;
			VisualStyle vsGroupRow = GetVisualStyle(ThemedArea.GroupRows);
			if (groupRowIsThemed == true)
			{
				pen = dragHelper.GetTabColorPen(vsGroupRow);
			}
			else if (hasBorder)
			{
				pen = new Pen(System.Drawing.Color.Black);
			}
			else
			{
				if (formatStyle.BackColorGradient.IsEmpty == false)
				{
					pen = new Pen(System.Windows.Forms.ControlPaint.Dark(formatStyle.BackColorGradient, 0f));
				}
				else
				{
					pen = new Pen(System.Windows.Forms.ControlPaint.Dark(formatStyle.BackColor, 0f));
				}
			}

			int lineBottom = top + RowHeight;
			int divisionSize = level * groupIndent;



			// With showLastGroupAsRowHeader set, the last separator sits one pixel further left.
			if (showLastGroupAsRowHeader)
			{
				divisionSize -= 1;
			}

			if (level > 0)
			{
				Rectangle rd = new System.Drawing.Rectangle(r.Left, top, divisionSize, RowHeight);

				if (groupRowIsThemed == false)
				{
					// The brush is requested for the full row width while only rd is filled, so
					// the strip shows the left part of a brush laid out across the row.
					Rectangle mergedBackColor = rd;
					mergedBackColor.Width = r.Width;
					TimeLineGroup tlg;
					// The group at level - 1 supplies the strip's style, and its own style
					// overrides formatStyle when set.
					tlg = groups[level - 1];
					TimeLineFormatStyle merged = formatStyle;
					if (tlg.FormatStyle.IsResourceEmpty() == false)
					{
						merged = merged.Override(tlg.FormatStyle);
					}
					Brush b1 = merged.GetBackColorBrush(mergedBackColor);
					if (b1 != null)
					{
						g.FillRectangle(b1, rd);
					}
					if (merged.BackgroundImage != null)
					{
						// The clip is narrowed to the strip while the image is laid out over the
						// full row width. The old clip is restored afterwards.
						Region newRegion = new Region(rd);
						Region oldRegion = g.Clip;
						g.Clip = newRegion;
						DrawBackgroundImage(g, mergedBackColor, merged.BackgroundImage, merged.BackgroundImageDrawMode, rd);
						g.Clip = oldRegion;
						newRegion.Dispose();
						newRegion = null;
					}
					merged.ResetCache();
				}
				else
				{
					Rectangle mergedBackColor = rd;
					mergedBackColor.Width = r.Width;
					Brush b1 = dragHelper.GetHeaderBackGroundBrush(mergedBackColor, vsGroupRow);
					g.FillRectangle(b1, rd);
				}
				// Inner separators are drawn at each level boundary except 0 and the last.
				// Example: level 3 and groupIndent 20 give lines at 40 and 20. The line at 60, or 59 with
				// showLastGroupAsRowHeader, is drawn below and reaches lineBottom.
				for (int currentLevel = level - 1; currentLevel > 0; currentLevel--)
				{
					int left = r.Left + (currentLevel * groupIndent);
					g.DrawLine(pen, left, top, left, lineBottom - 1);
				}
			}

			if (level > 0)
			{
				g.DrawLine(pen, r.Left + divisionSize, top, r.Left + divisionSize, lineBottom);
			}
		}

		/// <summary>
		/// Read-only. Conditions are edited through the returned collection, and CreateBuffers
		/// applies them in its order.
		/// </summary>
		[
		Browsable(false),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
        
		public TimeLineFormatConditionCollection FormatConditions
		{
			get
			{
				return formatConditions;
			}
		}
        
		/// <summary>
		/// Builds the expanded-button image on first use and caches it, with one cache for each
		/// value of blueGreen. The colors matter only on that first call; later calls return the
		/// cached image whatever colors are passed.
		/// </summary>
		internal Image GetExpandedImage(Color backColor, Color start, Color end, bool blueGreen)
		{
			if (blueGreen == true)
			{
				if (expandedHighlightImage == null)
					expandedHighlightImage =
						Utilities.CreateExpandButtonImage(backColor, start, end, true);
				return expandedHighlightImage;
			}
			if (expandedGroupImage == null)
				expandedGroupImage = Utilities.CreateExpandButtonImage(backColor, start, end, true);
			return expandedGroupImage;
		}

		/// <summary>
		/// Same caching as GetExpandedImage, but it passes false instead of true to
		/// CreateExpandButtonImage and keeps its own two caches.
		/// </summary>
		internal Image GetCollapsedImage(Color backColor, Color start, Color end, bool blueGreen)
		{
			if (blueGreen == true)
			{
				if (collapsedHighlightImage == null)
					collapsedHighlightImage = Utilities.CreateExpandButtonImage(backColor, start, end, false);
				return collapsedHighlightImage;
			}
			if (collapsedGroupImage == null)
				collapsedGroupImage = Utilities.CreateExpandButtonImage(backColor, start, end, false);
			return collapsedGroupImage;
		}

		/// <summary>
		/// Draws an expand/collapse button centered in innerLocation. The nominal size is 16x16 for
		/// the style checked first, 11x11 for flat appearance and 10x10 otherwise. The 16x16 style
		/// draws a cached generated image. Other styles draw a face, shrink the rectangle to the
		/// glyph area, then draw a bitmap for row-header rows or a minus sign that becomes a plus
		/// when collapsed.
		/// </summary>
		internal void DrawExpanderButton(Graphics g,
			Rectangle innerLocation,
			Appearance appearance,
			TimeLineFormatStyle formatStyle,
			VisualStyle visualStyle,
			bool expanded,
			bool isRowHeaderRow,
			bool isThemed,
			bool showPushed)
		{
			Rectangle buttonLocation;
			Pen pen = null;
			if (visualStyle == VisualStyle.Office2003)
			{
				buttonLocation = new Rectangle(0, 0, 16, 16);
			}
			else if (appearance == Appearance.Flat)
			{
				buttonLocation = new Rectangle(0, 0, 11, 11);
			}
			else
			{
				buttonLocation = new Rectangle(0, 0, 10, 10);
			}
			// Centers the button. Example: innerLocation 14x14 at (3,3) and a 10x10 button give X
			// = 3 + 2 = 5 and Y = 5.
			buttonLocation.X = innerLocation.X + ((innerLocation.Width - buttonLocation.Width) / 2);
			buttonLocation.Y = innerLocation.Y + ((innerLocation.Height - buttonLocation.Height) / 2);

			if (visualStyle != VisualStyle.Office2003)
			{
				if (isThemed == false)
				{
					Brush bButton = null;
					if (formatStyle != null)
					{
						bButton = formatStyle.GetBackColorBrush(innerLocation);
						pen = new Pen(formatStyle.ForeColor);
					}

					// Only the glyph rectangle grows by one pixel here. DrawButton paints the face
					// over all of innerLocation.
					buttonLocation.Width += 1;
					buttonLocation.Height += 1;

					Color gradientColor = formatStyle.BackColor;
					if (formatStyle.BackColorGradient.IsEmpty == false)
					{
						gradientColor = formatStyle.BackColorGradient;
					}
					this.ScrollBarStyle.DrawButton(g, innerLocation, false, false, appearance,
						gradientColor, bButton);
				}
				else
				{
					dragHelper.DrawTextInTheRectangle(g, innerLocation, null, "", showPushed, false, null, false, null, visualStyle);
				}
			}

			if (visualStyle != VisualStyle.Office2003)
			{
				if (isThemed == false)
				{
					if (appearance == Appearance.Flat)
					{
						// Insets the glyph inside the face. Example: a flat, unthemed 11x11 button
						// grown to 12x12 becomes 6x6 after the inset, then 5x5.
						buttonLocation.Inflate(-3, -3);
						buttonLocation.Width -= 1;
						buttonLocation.Height -= 1;
					}
					else
					{
						buttonLocation.Inflate(-2, -2);
					}
				}
				else
				{
					buttonLocation.Inflate(-3, -3);
				}
			}


			// For the 16x16 style, the image is drawn unscaled at the top-left of innerLocation.
			// Its colors come from the dragHelper palette when themed, or else from formatStyle
			// with a darkened gradient color.
			if (visualStyle == VisualStyle.Office2003)
			{
				Image image = null;

				{
					if (isThemed == true)
					{
						if (expanded == true)
						{
							image = this.GetExpandedImage(dragHelper.brightColor, dragHelper.tabColor6, dragHelper.tabColor4, isRowHeaderRow);
						}
						else
						{
							image = this.GetCollapsedImage(dragHelper.brightColor, dragHelper.tabColor6, dragHelper.tabColor4, isRowHeaderRow);
						}
					}
					else
					{
						Color gradientColor = formatStyle.BackColor;
						if (formatStyle.BackColorGradient.IsEmpty == false)
						{
							gradientColor = System.Windows.Forms.ControlPaint.Dark(formatStyle.BackColorGradient, 0f);
						}
						else
						{
							gradientColor = System.Windows.Forms.ControlPaint.Dark(formatStyle.BackColor, 0f);
						}

						if (expanded == true)
						{
							image = this.GetExpandedImage(formatStyle.BackColor, gradientColor, gradientColor, isRowHeaderRow);
						}
						else
						{
							image = this.GetCollapsedImage(formatStyle.BackColor, gradientColor, gradientColor, isRowHeaderRow);
						}
					}
				}
				if (image != null)
				{
					g.DrawImageUnscaled(image, innerLocation);
				}
			}
			else
				if (isRowHeaderRow == true)
				{
					Image image = null;
					if (expanded == true)
					{
						// Row-header rows use bitmaps loaded by resource name, drawn one pixel up
						// and left of the inset rectangle.
						image = Utilities.LoadBitmap("TimeLine.TimeLine.ExpandedSys.gif");
					}
					else
					{
						image = Utilities.LoadBitmap("TimeLine.TimeLine.NotExpandedSys.gif");
					}
					if (image != null)
					{
						buttonLocation.Offset(-1, -1);
						g.DrawImageUnscaled(image, buttonLocation);
					}
				}
				else
				{
					if (pen == null)
					{
						pen = new Pen(System.Drawing.Color.Black);
					}
					// Draws a horizontal stroke through the middle. The vertical stroke is added
					// only when collapsed, which forms a plus.
					g.DrawLine(pen, buttonLocation.Left, buttonLocation.Top + (buttonLocation.Height / 2), buttonLocation.Right - 1, buttonLocation.Top + (buttonLocation.Height / 2));
					if (expanded == false)
					{
						g.DrawLine(pen, buttonLocation.Left + (buttonLocation.Width / 2), buttonLocation.Top, buttonLocation.Left + (buttonLocation.Width / 2), buttonLocation.Bottom - 1);
					}
				}


			if (pen != null)
			{
				pen.Dispose();
				pen = null;
			}
		}

		/// <summary>
		/// Finds the group row an item belongs to, or null when there are no groups. A record row
		/// is swapped for its parent, and that row's GroupRow is returned when it has one.
		/// </summary>
		internal TimeLineGroupRow GetParentRow(TimeLineItem item)
		{
			if (groups.Count > 0)
			{
				RowInfo parentRow = GetRowOfItem(item);
				if (parentRow != null && parentRow.RowType == RowType.Record && parentRow.Parent != null)
				{
					parentRow = parentRow.Parent;
				}
				// A laid-out item's group row is the one its row shows.
				if (parentRow != null && parentRow.GroupRow != null)
				{
					return parentRow.GroupRow;
				}
				// Fallback: searches groupRows for a row of the last group whose value matches the
				// item's value in that group's Field.
				return this.GetGroupRow(item.GetValue(Groups[groups.Count - 1].Field), groups.Count - 1, parentRow);
			}
			return null;
		}

		/// <summary>
		/// Linear search of groupRows for a row of the given group index whose value compares equal
		/// under CompareForGrouping. When parentRowInfo is set, a match must also sit under that
		/// parent, and matches under other parents are skipped.
		/// </summary>
		internal TimeLineGroupRow GetGroupRow(object value, int index, object parentValue, RowInfo parentRowInfo)
		{
			foreach (TimeLineGroupRow currentGroupRow in groupRows)
			{
				if (currentGroupRow.Group.Index == index && Utilities.CompareForGrouping(currentGroupRow.Value, value, null, true) == 0)
				{
					if (parentRowInfo != null)
					{
						if (currentGroupRow.ParentRow != null && parentRowInfo == currentGroupRow.ParentRow.ParentInfo)
						{
							return currentGroupRow;
						}
						continue;
					}
					else
					{
						return currentGroupRow;
					}
				}
			}
			return null;
		}

		/// <summary>
		/// Turns a row into the parent info that the four-argument overload matches against. That
		/// is its Parent, or null for no row or the source row.
		/// </summary>
		internal TimeLineGroupRow GetGroupRow(
			object value,
			int index,
			RowInfo parentrow)
		{
			// The source (root) row is treated as having no parent.
			if (parentrow != null && parentrow.RowType == RowType.SourceRow)
			{
				parentrow = null;
			}
			object parentValue = null;
			if (parentrow != null)
			{
				parentValue = parentrow.Parent.Node.Item;
			}
			RowInfo parentRowInfo = null;
			if (parentrow != null)
			{
				parentRowInfo = parentrow.Parent;
			}

			return GetGroupRow(value, index, parentValue, parentRowInfo);
		}

		/// <summary>
		/// Setting it does not repaint, unlike ExternalImageList.
		/// </summary>
		[
		Category("Behavior"),
		DefaultValue(ImageSource.ExternalImageList),
		Description("Indicates whether an external or the internal image list should be used.")
		]
		public ImageSource ImageSource
		{
			get
			{
				return imageSource;
			}
			set
			{
				imageSource = value;
			}
		}

		[
		Category("Behavior"),
		Description("Represents the ImageList used when the ImageSource property is equal to InternalImageList."),
		DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)
		]
		public ImageList InternalImageList
		{
			// The list is created on first read. The field itself can still be null, which
			// ImageListToUse and GetImageByGroupRow have to allow for.
			get
			{
				if (internalImageList == null)
					internalImageList = new ImageList();
				return internalImageList;
			}
		}

		[
		Category("Behavior"),
		Description("The ImageList that contains the images used in the control."),
		DefaultValue(null)
		]
		public ImageList ExternalImageList
		{
			get
			{
				return this.imageList;
			}
			set
			{
				// Repaints only when a different list is assigned.
				if (this.imageList != value)
				{
					this.imageList = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Precedence: the item's Image, then the index from the item or a condition, then the data
		/// manager, then the default index itemImageIndex. A null list or a bad index throws inside the try
		/// and yields null.
		/// </summary>
		private Image GetImageToDraw(TimeLineItem currentItem, int currentItemImageIndex)
		{
			try
			{
				if (currentItem.Image != null)
				{
					return currentItem.Image;
				}
				else if (currentItemImageIndex != -1)
				{
					return ImageListToUse.Images[currentItemImageIndex];
				}
				else
				{
					if (itemsImageField != null)
					{
						Image i = itemsImageField.GetImage(currentItem);
						if (i != null)
						{
							return i;
						}
					}
					if (itemImageIndex != -1)
					{
						return ImageListToUse.Images[itemImageIndex];
					}
					return null;
				}
			}
			catch
			{
				return null;
			}
		}

		/// <summary>
		/// Returns the width an item's image takes, or 0 for none. It follows the order of
		/// GetImageToDraw but looks only at the item's own ImageIndex, not at a condition's. An
		/// image-list entry counts as the list's ImageSize width. An out-of-range index falls
		/// through to the next source, and any exception gives 0.
		/// </summary>
		private int GetImageWidth(TimeLineItem currentItem)
		{
			try
			{
				if (currentItem.Image != null)
				{
					return currentItem.Image.Width;
				}
				else if (currentItem.ImageIndex != -1)
				{
					ImageList imageList = ImageListToUse;
					if (imageList != null)
					{
						if (currentItem.ImageIndex < imageList.Images.Count)
						{
							return imageList.ImageSize.Width;
						}
					}
				}

				if (itemsImageField != null)
				{
					int tempWidth = itemsImageField.GetImageWidth(currentItem);
					if (tempWidth != 0)
					{
						return tempWidth;
					}
				}
				if (itemImageIndex != -1)
				{
					ImageList imageList = ImageListToUse;
					if (itemImageIndex < imageList.Images.Count)
					{
						return imageList.ImageSize.Width;
					}
				}
				return 0;
			}
			catch
			{
				return 0;
			}
		}

		/// <summary>
		/// Returns the external list unless imageSource selects the internal one. The internal
		/// branch reads the field directly, so it is null while InternalImageList has never been
		/// read.
		/// </summary>
		internal ImageList ImageListToUse
		{
			get
			{
				if (imageSource == ImageSource.ExternalImageList)
				{
					return this.imageList;
				}
				return internalImageList;
			}
		}

		/// <summary>
		/// True while no currency manager binds the TimeLine, so the fields' types are not taken
		/// from a data source.
		/// </summary>
		internal bool IsManagerLocked
		{
			get { return this.currencyManager == null; }
		}

		/// <summary>
		/// True between BeginInit and EndInit.
		/// </summary>
		internal bool IsInitializing
		{
			get
			{
				return inInit;
			}
		}

		#region ISupportInitialize Members

		void System.ComponentModel.ISupportInitialize.BeginInit()
		{
			inInit = true;
		}

		/// <summary>
		/// Runs its work once per BeginInit; the inInit check makes a second EndInit do nothing.
		/// The deferred steps run in order: data binding, choosing and applying the layout,
		/// invalidation, OnLayoutLoad, then timescale validation.
		/// </summary>
		void System.ComponentModel.ISupportInitialize.EndInit()
		{
			if (inInit == true)
			{
				// inInit is cleared first, so the calls below see the control as initialized.
				inInit = false;
				
				SetDataBinding(
					this.dataSource,
					this.dataMember,
					true);

				currentLayout = this.layouts.ValidationLayout();

				// The active layout is reapplied only when it is a different object from defaultLayout.
				if ((currentLayout != null) && (currentLayout != defaultLayout))
				{
					// The layout is made editable and tied to this control before UpdateLayout
					// applies it.
					currentLayout.AllowEdit = true;
					currentLayout.SetControl(this);
					UpdateLayout();
				}
				// Runs after UpdateLayout, so the view is built with the loaded layout in place.
				this.InvalidateLayout();

				OnLayoutLoad(System.EventArgs.Empty);
				this.ValidateTimescales(timescaleTiers);
			}
		}


		#endregion

		/// <summary>
		/// A group row's image is its own Image first, then its ImageIndex in the list picked by
		/// imageSource. A null list or an index of -1 gives null, and an out-of-range index throws
		/// inside the try, which also gives null.
		/// </summary>
		internal Image GetImageByGroupRow(TimeLineGroupRow groupRow)
		{
			try
			{
				if (groupRow.Image != null)
				{
					return groupRow.Image;
				}
				else
				{
					if (imageSource == ImageSource.ExternalImageList)
					{
						if (this.imageList != null && groupRow.ImageIndex != -1)
						{
							return this.imageList.Images[groupRow.ImageIndex];
						}
					}
					else
					{
						if (internalImageList != null && groupRow.ImageIndex != -1)
						{
							return internalImageList.Images[groupRow.ImageIndex];
						}
					}
				}
			}
			catch
			{
				return null;
			}

			return null;
		}

		/// <summary>
		/// Paints a group header beside record rows. It moves currentRow's bounds to top and clamps
		/// the painting top to currentYCanPaint. It then lays out an optional expander button and
		/// layers the styles. Last it draws the face, the top separator, the image, the caption and
		/// the button.
		/// </summary>
		internal void PaintRowHeader(System.Drawing.Graphics g,
			int top, int currentYCanPaint, RowInfo currentRow,
			TimeLineGroupRow baseRow, 
			RowInfo previousRow, StringFormat stringFormat,
			bool rowHeaderIsThemed, VisualStyle visualStyle,
			TimeLineFormatStyle formatStyle,
			Rectangle viewRectangle)
		{
            
			int baseRowindex = baseRow.Group.Index;

			TimeLineGroup rowProperties = baseRow.Group;

			// The stored bounds keep the unclamped top, so a header partly scrolled out keeps its
			// true position while painting starts at currentYCanPaint.
			Rectangle mergedBounds = currentRow.Bounds;
			mergedBounds.Y = top;

			currentRow.Bounds = mergedBounds;

			if (top < currentYCanPaint)
			{
				top = currentYCanPaint;
			}
			Rectangle groupButtonBounds = Rectangle.Empty;
			int groupRowLeft = 0;
			if (AllowExpandRowHeader == true)
			{
				// The 14 pixel button is centered in the groupIndent-wide column, and the caption then
				// starts 16 pixels in. With groupIndent 20 the button sits 3 pixels from the left, plus
				// the group index.
				groupButtonBounds = new Rectangle(
					mergedBounds.Left + ((groupIndent - 14) / 2) + baseRowindex,
					top + ((RowHeight - 14) / 2),
					14,
					14);
				groupRowLeft = 16;
			}
			// GroupRowRectangle stores the button bounds, which stay empty when expansion is off.
			currentRow.GroupRowRectangle = groupButtonBounds;


			// Styles are layered in this order: the default row-header style, the group's style,
			// this group row's style, then selection styling. Later layers win.
			TimeLineFormatStyle defaultRowHeaderStyle = formatStyle;

			if (rowProperties.FormatStyle.IsResourceEmpty() == false)
			{
				defaultRowHeaderStyle = defaultRowHeaderStyle.Override(rowProperties.FormatStyle);
			}

			if (baseRow.FormatStyle.IsResourceEmpty() == false)
			{
				defaultRowHeaderStyle = defaultRowHeaderStyle.Override(baseRow.FormatStyle);
			}

			if (currentRow.IsSelected)
			{
				if ((ContainsFocus == false) && (hideSelection != HideSelection.Highlight))
				{
					if (hideSelection == HideSelection.HighlightInactive)
					{
						defaultRowHeaderStyle = defaultRowHeaderStyle.Override(selectedInactiveFormatStyle);
					}
				}
				else
				{
					defaultRowHeaderStyle = defaultRowHeaderStyle.Override(selectedFormatStyle);
				}
			}

			Rectangle groupRowRectangle = new Rectangle(
				mergedBounds.Left + groupRowLeft,
				top, mergedBounds.Width - groupRowLeft, RowHeight);

			Rectangle mergedBackColor = groupRowRectangle;
            
			Pen pen = null;
			if (rowHeaderIsThemed)
			{
				pen = dragHelper.GetTabColorPen(visualStyle);
			}
			else if (defaultRowHeaderStyle.BackColorGradient.IsEmpty == false)
			{
				pen = new Pen(System.Windows.Forms.ControlPaint.Dark(defaultRowHeaderStyle.BackColorGradient, 0f));
			}
			else
			{
				pen = new Pen(System.Windows.Forms.ControlPaint.Dark(defaultRowHeaderStyle.BackColor, 0f));
			}

			// Themed headers that are not selected use the themed face. Selected or unthemed
			// headers are drawn with the merged style's brush through DrawButton, so selection
			// colors show on themed headers too.
			if (rowHeaderIsThemed == true && currentRow.IsSelected == false)
			{
				dragHelper.DrawTextInTheRectangle(g, mergedBounds, null, "", false, false, null, false, null, visualStyle);
				if (visualStyle == VisualStyle.Office2003)
				{
					// Draws a light line along the left and top edges inside the face, then
					// returns mergedBounds to its earlier size.
					mergedBounds.Inflate(0, -1);
					mergedBounds.Width -= 1;

					g.DrawLine(
						System.Drawing.SystemPens.ControlLightLight,
						mergedBounds.Left,
						mergedBounds.Top,
						mergedBounds.Left,
						mergedBounds.Bottom - 1);

					g.DrawLine(
						System.Drawing.SystemPens.ControlLightLight,
						mergedBounds.Left,
						mergedBounds.Top,
						mergedBounds.Right - 1,
						mergedBounds.Top);
					mergedBounds.Inflate(0, 1);
					mergedBounds.Width += 1;

				}
			}
			else
			{
				Brush bBackColor = defaultRowHeaderStyle.GetBackColorBrush(mergedBounds);
				Color gradientColor = defaultRowHeaderStyle.BackColor;
				if (defaultRowHeaderStyle.BackColorGradient.IsEmpty == false)
				{
					gradientColor = defaultRowHeaderStyle.BackColorGradient;
				}
				this.ScrollBarStyle.DrawButton(g, mergedBounds, false, false, this.appearance, gradientColor, bBackColor);
			}
           
			// The separator at the top is drawn only when a row was painted above this one.
			if (previousRow != null)
			{
				g.DrawLine(pen, mergedBounds.Left, mergedBounds.Top, mergedBounds.Right - 1, mergedBounds.Top);
			}

			if (mergedBounds.Width < 0)
			{
				return;
			}

			Image rowHeaderImage = this.GetImageByGroupRow(baseRow);


			if (rowHeaderImage != null)
			{
				System.Drawing.Size imageSize = rowHeaderImage.Size;
				// The image is inset 4 pixels from the left and centered vertically. The caption
				// then moves right by the image width plus 8. Example: header left 16 and a
				// 16-pixel image put the image at 20 to 36 and start the caption at 40.
				groupRowRectangle.Inflate(-4, 0);
				g.DrawImage(
					rowHeaderImage,
					groupRowRectangle.X,
					groupRowRectangle.Y + ((groupRowRectangle.Height - imageSize.Height) / 2),
					imageSize.Width,
					imageSize.Height);

				mergedBackColor.X += (imageSize.Width + 8);
				mergedBackColor.Width -= (imageSize.Width + 8);
			}

			Font effectiveFont = defaultRowHeaderStyle.GetStyleFont(Font);

			Brush foreColorBrush = defaultRowHeaderStyle.GetForeColorBrush(this.ForeColor);

			string groupCaption = baseRow.GroupCaption;

			groupCaption = groupCaption.Replace("'", "´");
			if (groupCaption.Length > 0 && foreColorBrush != null)
			{
				g.DrawString(groupCaption,
					effectiveFont,
					foreColorBrush,
					mergedBackColor,
					stringFormat);
			}

			// The button is drawn last, over the face. Passing true for isRowHeaderRow picks the
			// row-header image caches and bitmaps.
			if (AllowExpandRowHeader == true)
			{
				DrawExpanderButton(g,
					groupButtonBounds,
					this.appearance,
					defaultRowHeaderStyle,
					visualStyle,
					currentRow.Expanded,
					true,
					rowHeaderIsThemed,
					currentRow.Pressed);
			}
            
		}
		#endregion
	}
}
