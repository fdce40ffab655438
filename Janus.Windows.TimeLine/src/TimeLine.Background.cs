/*
 * Paints the TimeLine control's background in layers and handles a few interaction details.
 * PaintBackground fills the part of the decorator bounds inside the clip with the format style's
 * back color, or the control's BackColor when that color is empty. It then draws the control's
 * BackgroundImage and, for bottom-tier intervals other than Year, Month and Week, shades each
 * bottom-tier column by working time through DrawBackground. The watermark is drawn last. The
 * control's timer drives OnPartialRefreshTimerTick, which either opens an in-place editor for a
 * pending item or blinks the timer item a few times until ClearMouseDownTimer stops it.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Common;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a TimeLine control.
	/// </summary>
	public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl, IJanusFieldOwner, ITextBoxOwner
	{
		/// <summary>
		/// Each static object is an identity-only key for one event, so every key must stay a
		/// distinct instance.
		/// </summary>
		private static readonly object EditingItemEvent = new object();
		private static readonly object ItemEditingCancelledEvent = new object();
		private static readonly object ItemEditedEvent = new object();
		private static readonly object ItemMovingEvent = new object();
		private static readonly object ItemMovedEvent = new object();
		private static readonly object ItemResizingEvent = new object();
		private static readonly object ItemResizedEvent = new object();
		private static readonly object ItemDoubleClickEvent = new object();
		private static readonly object ScaleItemClickEvent = new object();
		private static readonly object ScaleItemDoubleClickEvent = new object();
		private static readonly object ItemValidatedEvent = new object();
		private static readonly object ItemValidatingEvent = new object();
		private static readonly object SelectionChangedEvent = new object();
		private static readonly object ItemsDeletedEvent = new object();
		private static readonly object LayoutFieldAddedEvent = new object();
		private static readonly object LayoutFieldUpdatedEvent = new object();
		private static readonly object LayoutFieldRemovedEvent = new object();
		private static readonly object LayoutFormResetEvent = new object();
		private static readonly object LayoutFormRemovedEvent = new object();
		private static readonly object LayoutFormSwitchedEvent = new object();
		private static readonly object LayoutFormSavingEvent = new object();
		private static readonly object LayoutFormSavedEvent = new object();
		private static readonly object LayoutFormNameChangedEvent = new object();
		private static readonly object InvalidLayoutFileEvent = new object();
		private static readonly object TextBoxScaleItemDoubleClickEvent = new object();
		private static readonly object TextBoxScaleItemClickEvent = new object();
		private static readonly object ItemLoadingTextEvent = new object();
		private static readonly object ItemLoadedTextEvent = new object();

		/// <summary>
		/// Draws one column per bottom-tier step, each itemRenderWidth pixels wide, from startX
		/// plus the clip's left edge until x passes the clip's right edge. Example: width 50,
		/// startX -20 and a clip from 0 to 120 draw columns at x -20, 30 and 80, then stop at 130.
		/// </summary>
		private void DrawBackground(Graphics g, Rectangle clipRectangle, DateTime compareBound, int itemRenderWidth, int startX)
		{
			// Flooring to the bottom tier's interval and count aligns the first column with a
			// scale boundary.
			DateTime columnStart = Floor(compareBound, BottomTier.Interval, BottomTier.Count);
			DateTime columnEnd = columnStart;

			// added the offset for the first item
			int x = startX + clipRectangle.Left;
			// The fixed column length in seconds is read once and used for every non-calendar
			// column.
			int seconds = secondsPerInterval;
			while (x < clipRectangle.Right)
			{
				// Years and months vary in length, so they advance by calendar arithmetic; every
				// other interval advances by the fixed number of seconds held in secondsPerInterval.
				if (BottomTier.Interval == TimeLineInterval.Year)
				{
					columnEnd = columnStart.AddYears(BottomTier.Count);
				}
				else if (BottomTier.Interval == TimeLineInterval.Month)
				{
					columnEnd = columnStart.AddMonths(BottomTier.Count);
				}
				else
				{
					columnEnd = columnStart.AddSeconds(seconds);
				}

				DateRange range = new DateRange(columnStart, columnEnd);
				// Working-hour ranges from the schema for this column take precedence over the
				// work-week settings below.
				TimeLineHourRangeCollection workHours = WorkingHourSchema.GetCollectionForDateRange(range);

				// Both styles are rebuilt for every column from the working-time and background
				// styles.
				TimeLineFormatStyle style = new TimeLineFormatStyle(WorkingTimeFormatStyle);
				TimeLineFormatStyle backgroundStyle = new TimeLineFormatStyle(BackgroundFormatStyle);
				TimeLineFormatStyle currentStyle = null;
				if (workHours.Count > 0)
				{
					// The rectangle starts at the control margin and runs down to the clip's
					// bottom edge.
					Rectangle rect = new Rectangle(x, base.Margin, itemRenderWidth, clipRectangle.Bottom - base.Margin);
					// The last range in the collection decides whether the working-time or the
					// background style is the base.
					if (workHours[workHours.Count - 1].IsWorkingTime)
					{
						currentStyle = workHours.AddFormatStyleRange(style);
					}
					else
					{
						currentStyle = workHours.AddFormatStyleRange(backgroundStyle);
					}

					Brush b = currentStyle.GetBackColorBrush(rect);
					if (b != null)
					{
						g.FillRectangle(b, rect);
						// The cache is reset after each fill, before the next column builds a
						// brush for a different rectangle.
						currentStyle.ResetCache();
					}
				}
				else if (Utilities.RangeMatches(range, WorkWeek, WorkStartTime, WorkEndTime))
				{
					Rectangle rect = new Rectangle(x, base.Margin, itemRenderWidth, clipRectangle.Bottom - base.Margin);
					Brush b = style.GetBackColorBrush(rect);
					if (b != null)
					{
						g.FillRectangle(b, rect);
					}
				}

				style.ResetCache();
				x += itemRenderWidth;
				// The end of one column becomes the start of the next, so columns are contiguous
				// with no gaps.
				columnStart = columnEnd;
			}
		}

		internal void PaintBackground(Graphics g, Rectangle clipRectangle, Image bgImage, Rectangle decoratorBounds, DateTime compareBound, int itemRenderWidth, int startX)
		{
			Rectangle overlap = Rectangle.Intersect(decoratorBounds, clipRectangle);
			// Nothing is painted when the clip misses the decorator bounds.
			if (overlap.Width == 0 || overlap.Height == 0) return;
			TimeLineFormatStyle style = new TimeLineFormatStyle(this.timeLineFormatStyle);
			if (style.BackColor.IsEmpty)
			{
				style.BackColor = BackColor;
			}

			Brush backgroundBrush = style.GetBackColorBrush(overlap);
			if (backgroundBrush != null)
			{
				g.FillRectangle(backgroundBrush, overlap);
			}

			overlap = Rectangle.Intersect(decoratorBounds, clipRectangle);
			style.ResetCache();
			if (BackgroundImage != null)
			{
				DrawBackgroundImage(g, clipRectangle, BackgroundImage, backgroundImageDrawMode, decoratorBounds);
			}

			// Year, Month and Week columns skip the working-time shading.
			if (BottomTier.Interval != TimeLineInterval.Year && BottomTier.Interval != TimeLineInterval.Month && BottomTier.Interval != TimeLineInterval.Week)
			{
				DrawBackground(g, clipRectangle, compareBound, itemRenderWidth, startX);
			}

			if (WatermarkImage != null)
			{
				watermarkImage.DrawImage(g, clipRectangle);
			}
		}

		/// <summary>
		/// Draws inside clipRectangle, not backgroundRect; backgroundRect only decides whether
		/// anything is drawn at all.
		/// </summary>
		internal void DrawBackgroundImage(Graphics g, Rectangle clipRectangle, Image bgImage, BackgroundImageDrawMode drawMode, Rectangle backgroundRect)
		{
			Rectangle overlap = Rectangle.Intersect(backgroundRect, clipRectangle);
			if (overlap.Width == 0 || overlap.Height == 0) return;
			// Empty means the control's own draw mode (backgroundImageDrawMode) is used instead.
			if (drawMode == BackgroundImageDrawMode.Empty) drawMode = backgroundImageDrawMode;
			if (bgImage != null)
			{
				switch (drawMode)
				{
					// Any mode without a case draws nothing.
					default:
						return;

					// Empty is reached only when the control's own mode is also Empty, and it then
					// stretches like Stretch.
					case BackgroundImageDrawMode.Empty:
					case BackgroundImageDrawMode.Stretch:
						// The whole image is scaled to fill the clip rectangle.
						g.DrawImage(bgImage, clipRectangle, new Rectangle(0, 0, bgImage.Width, bgImage.Height), GraphicsUnit.Pixel);
						break;

					case BackgroundImageDrawMode.Tile:
						// The brush is disposed right after the fill.
						Brush backgroundBrush = new TextureBrush(bgImage, WrapMode.Tile);
						g.FillRectangle(backgroundBrush, clipRectangle);
						backgroundBrush.Dispose();
						break;

					case BackgroundImageDrawMode.Center:
						// Clipping to the rectangle keeps an image larger than the area from
						// spilling outside it; the previous clip is restored afterwards.
						Region r = new Region(clipRectangle);
						Region oldClip = g.Clip;
						g.Clip = r;
						// Example: clip width 200 and image width 80 give x = clip.X + 60; an
						// image 300 wide gives clip.X - 50, and the clip cuts the overhang.
						int x = clipRectangle.X + (clipRectangle.Width - bgImage.Width) / 2;
						int y = clipRectangle.Y + (clipRectangle.Height - bgImage.Height) / 2;
						g.DrawImage(bgImage, new Rectangle(x, y, bgImage.Width, bgImage.Height), new Rectangle(0, 0, bgImage.Width, bgImage.Height), GraphicsUnit.Pixel);
						g.Clip = oldClip;
						r.Dispose();
						break;
				}
			}
		}

		/// <summary>
		/// Draws copies of the image at full size in rows from the top-left of drawRect until
		/// drawRect is covered; the last row and column may extend past its bottom and right edges.
		/// </summary>
		private void Tile(Graphics g, Image bgImage, Rectangle drawRect, Rectangle clip)
		{
			int baseX = drawRect.X, baseY = drawRect.Y;

			while (baseY < drawRect.Bottom)
			{
				while (baseX < drawRect.Right)
				{
					Rectangle columnRect = new Rectangle(baseX, baseY, bgImage.Width, bgImage.Height);
					g.DrawImage(bgImage, columnRect, 0, 0, bgImage.Width, bgImage.Height, GraphicsUnit.Pixel);
					baseX += bgImage.Width;
				}

				// Each new row starts again at the left edge.
				baseX = drawRect.X;
				baseY += bgImage.Height;
			}
		}

		/// <summary>
		/// Centers the image at its natural size in drawRect, with no clipping, so a larger image
		/// extends past its edges.
		/// </summary>
		private void Center(Graphics g, Image bgImage, Rectangle drawRect, Rectangle clip)
		{
			int x = drawRect.X + (drawRect.Width - bgImage.Width) / 2;
			int y = drawRect.Y + (drawRect.Height - bgImage.Height) / 2;
			g.DrawImage(bgImage, new Rectangle(x, y, bgImage.Width, bgImage.Height), 0, 0, bgImage.Width, bgImage.Height, GraphicsUnit.Pixel);
		}

		private void Stretch(Graphics g, Image bgImage, Rectangle drawRect, Rectangle clip)
		{
			// Scales the whole image to exactly fill drawRect.
			g.DrawImage(bgImage, drawRect, 0, 0, bgImage.Width, bgImage.Height, GraphicsUnit.Pixel);
		}

		/// <summary>
		/// Draws background/water-marked image.
		/// </summary>
		[
		DesignerSerializationVisibility(DesignerSerializationVisibility.Content),
		TypeConverter(typeof(ExpandableObjectConverter)),
		Category("Appearance"),
		Description("Indicates how to draw a watermark image in the background.")
		]
		public TimeLineWatermarkImage WatermarkImage
		{
			get
			{
				// Created on first access, so the getter never returns null.
				if (watermarkImage == null)
				{
					watermarkImage = new TimeLineWatermarkImage(this);
				}

				return watermarkImage;
			}
		}

		/// <summary>
		/// Indicates whether the WatermarkImage property should be persisted.
		/// </summary>
		public bool ShouldSerializeWatermarkImage()
		{
			// When the watermark was never created there is nothing to persist, and it is not
			// created here.
			if (this.watermarkImage == null)
			{
				return false;
			}
			return this.watermarkImage.ShouldSerialize();
		}

		public void ResetWatermarkImage()
		{
			// Going through the property creates the watermark first if needed.
			this.WatermarkImage.Reset();
		}

		/// <summary>
		/// Raises the editing event; any handler can set Cancel to refuse the edit.
		/// </summary>
		internal bool CanEditItem(TimeLineItem item)
		{
			ItemCancelEventArgs e = new ItemCancelEventArgs(item);
			OnEditingItem(e);
			return !e.Cancel;
		}

		internal void NotifyItemEdited(TimeLineItem item)
		{
			ItemEventArgs e = new ItemEventArgs(item);
			OnItemEdited(e);
		}

		#region Focus Zone
		/// <summary>
		/// Changing zones first clears the old zone's focus, then focuses the new zone's tier.
		/// Leaving Items drops the focused item and row, and entering Items sets no focus here.
		/// </summary>
		private FocusZone FocusZone
		{
			get
			{
				return this.focusZone;
			}
			set
			{
				if (this.focusZone != value)
				{
					switch (this.focusZone)
					{
						case FocusZone.Items:
							focusedItem = null;
							focusedRow = null;
							break;
						case FocusZone.BottomTierScale:
							BottomTier.Focused = false;
							break;
						case FocusZone.MiddleTierScale:
							MiddleTier.Focused = false;
							break;
						case FocusZone.TopTierScale:
							TopTier.Focused = false;
							break;
					}

					this.focusZone = value;

					switch (this.focusZone)
					{
						case FocusZone.BottomTierScale:
							BottomTier.Focused = true;
							break;
						case FocusZone.MiddleTierScale:
							MiddleTier.Focused = true;
							break;
						case FocusZone.TopTierScale:
							TopTier.Focused = true;
							break;
					}
				}
			}
		}
		#endregion

		/// <summary>
		/// Gets or sets whether the Tab key is handled by the control to select items.
		/// </summary>
		[
		DefaultValue(true),
		Category("Behavior"),
		Description("Indicates whether the Tab key is handled by the control to select items.")
		]
		public bool AcceptsTab
		{
			get
			{
				return acceptsTab;
			}
			set
			{
				acceptsTab = value;
			}
		}

		/// <summary>
		/// Returns adjustTo unchanged when there are no groups.
		/// </summary>
		internal int GetItemsAreaLeft(int adjustTo)
		{
			if (Groups.Count > 0)
			{
				// Example: adjustTo 0, groupIndent 20 and groups.Count 3 give 0 + 40 + 1 = 41, plus
				// RowHeaderWidth when the last group is shown as a row header.
				int actualWidth = adjustTo + groupIndent * (groups.Count - 1) + 1;
				if (ShowLastGroupAsRowHeader == true)
				{
					actualWidth += RowHeaderWidth;
				}

				return actualWidth;
			}

			return adjustTo;
		}

		private void OnPartialRefreshTimerTick(object sender, EventArgs e)
		{
			if (editingItem != null)
			{
				// The timer is stopped first, so the editor opens on a single tick.
				ClearMouseDownTimer();
				if (AllowEdit)
				{
					if (CanEditItem(editingItem))
					{
						// The editor is added as a child control over the item's layout rectangle.
						itemEditor = new InPlaceCellEditControl(this, editingItem, useDefaultMenu);
						this.Controls.Add(itemEditor);
						Rectangle textBounds = Utilities.ToRectangle(editingItem.proposedLayoutRectangle);
						int viewLeft = GetItemsAreaLeft(ClientRectangle.Left);
						// The editor is clipped to the visible items area. Example: viewLeft 41, X
						// 30 and Width 100 become X 41 and Width 89; showLeftBorder or showRightBorder is cleared on the
						// side that was cut.
						if (textBounds.X < viewLeft)
						{
							int overlapX = viewLeft - textBounds.X;
							itemEditor.showLeftBorder = false;
							textBounds.Width -= overlapX;
							textBounds.X = viewLeft;
						}

						// Only the width shrinks on the right side; X stays as it is.
						if (textBounds.Right > ClientRectangle.Right)
						{
							int overlapX = textBounds.Right - ClientRectangle.Right;
							itemEditor.showRightBorder = false;
							textBounds.Width -= overlapX;
						}

						itemEditor.Bounds = textBounds;
						// Focus moves to the editor's text box so typing goes straight into it.
						Utilities.FocusControl(itemEditor.textBox);
					}
					else
					{
						// A cancelled edit repaints the control instead of opening an editor.
						Invalidate();
					}
				}
			}
			else if (timerItem != null)
			{
				// Toggles the timer item's state on each tick; the timer stops once the counter exceeds 4.
				timerItem.TimerElapsed = !timerItem.TimerElapsed;
				Invalidate(Utilities.ToRectangle(timerItem.proposedLayoutRectangle));
				hotItemTimer++;
				if (hotItemTimer > 4)
				{
					ClearMouseDownTimer();
				}
			}
		}

		/// <summary>
		/// Stops a running timer and restores its interval to the system double-click time, then
		/// clears the timer item whether or not the timer was running.
		/// </summary>
		private void ClearMouseDownTimer()
		{
			if (timer != null && timer.Enabled)
			{
				timer.Stop();
				timer.Interval = SystemInformation.DoubleClickTime;
			}

			TimerItem = null;
		}
	}
}
