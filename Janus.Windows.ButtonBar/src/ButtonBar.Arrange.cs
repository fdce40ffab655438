/*
 * Works out where the bar draws its group headers and the items of a group, and scrolls the active
 * group by one item. ArrangeGroups and ArrangeGroupsVertical place headers for the groups after
 * the selected one, working back from the far edge of workArea, and then shrink clientArea so it
 * ends where those headers begin. ArrangeGroup either hands a group to
 * ArrangeGroupFullItemSelection or ArrangeGroupHorizontal, or lays out vertical rows or a
 * large-icon stack itself. Each of these places items from firstVisibleItem forward, then walks
 * earlier items backward from it. Format styles are merged in layers (backStyle, itemsFormatStyle,
 * the group's ItemsFormatStyle, the item's FormatStyle), and a merged style is disposed only when
 * it is a different object from its source. Updationgroups shifts bounds that were already
 * computed rather than recomputing them, and moves firstVisibleItem, whose bounds the layout
 * methods later read as their starting point.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Janus.Windows.Common;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// Represents a button bar with various controls.
	/// </summary>
	public partial class ButtonBar : Control, IJanusControl
	{
		/// <summary>
		/// Shifts every item of activeGroup back by one step of firstVisibleItem's size, then moves firstVisibleItem forward and updates
		/// primaryHelper and secondaryHelper. Any exception is caught and dropped, so callers never see a failure here.
		/// </summary>
		internal void Updationgroups()
		{
			try
			{
				bool hori;
				ButtonBarItem iterItem, pimItem;
				int groupsHeight, itemHeight;
				bool fullItem;

				hori = false;
				if (this.orientation == ButtonBarOrientation.Horizontal) hori = true;
				// iterItem is the active group's last visible item. Its far edge later decides
				// whether secondaryHelper is switched off.
				iterItem = GetLastVisibleItem( this.activeGroup );
				if( this.firstVisibleItem == null )
				{
					return;
				}
				// pimItem is the next visible item after firstVisibleItem. It is looked up before
				// any bounds change.
				pimItem = GetNextVisibleItem( this.firstVisibleItem.Index );

				if( this.activeGroup.View == ButtonBarView.SmallIcons )
				{
					// Every item, hidden ones included, moves by firstVisibleItem's height
					// (vertical) or width (horizontal). For example, a 22 px first row moves all
					// rows up 22 px.
					foreach( ButtonBarItem item in this.activeGroup.Items )
					{
						if( !hori )
							item.BoundsY = item.BoundsY - this.firstVisibleItem.Boundaries.Height;
						else
							item.BoundsX = item.BoundsX - this.firstVisibleItem.Boundaries.Width;
					}

					Invalidate( this.clientArea );
					this.RefreshLayout(false);
					// pimItem was looked up before the shift. Horizontally the item is instead
					// found one pixel inside the top-left corner of clientArea, after the shift.
					if( this.firstVisibleItem.Index < iterItem.Index )
					{
						if( !hori )
						{
							this.firstVisibleItem = pimItem;
						}
						else
						{
							this.firstVisibleItem = GetItemAt( this.clientArea.Left + 1, this.clientArea.Top + 1 );
						}
					}

					// A first item past index 0 turns primaryHelper on. This method only ever
					// turns primaryHelper on, never off.
					if( this.firstVisibleItem.Index > 0 )
					{
						if( !this.primaryHelper.Enabled )
						{
							this.primaryHelper.SetMode( true );
						}
					}

					// secondaryHelper is switched off once the last visible item's far edge lies inside clientArea. A
					// null iterItem counts as inside.
					if( !hori )
					{
						if( iterItem == null || iterItem.Boundaries.Bottom < this.clientArea.Bottom )
							this.secondaryHelper.SetMode( false );
					}
					else
					{
						if( iterItem == null || iterItem.Boundaries.Right < this.clientArea.Right )
							this.secondaryHelper.SetMode( false );
					}
				}
				else
				{

					// For large icons the vertical step is box height plus caption height plus 10,
					// e.g. 36 + 19 + 10 = 65. The horizontal step is box width plus 25, which is
					// the spacing ArrangeGroupHorizontal puts between large icons.
					itemHeight = this.firstVisibleItem.Boundaries.Height;
					groupsHeight = this.firstVisibleItem.TextBounds.Height;

					groupsHeight = itemHeight + groupsHeight + 10;

					itemHeight = this.firstVisibleItem.Boundaries.Width + 25;
					fullItem = false;
					// With FullItem selection the whole item box is the vertical step, and the
					// horizontal step drops the 25 px gap.
					if( this.SelectionArea == SelectionArea.FullItem )
					{
						fullItem = true;
						groupsHeight = this.firstVisibleItem.Boundaries.Height;
						itemHeight = itemHeight - 25;
					}

					// After the move, captions are re-anchored. Without full-item selection the
					// caption sits 2 px under the box. With it, the image goes 5 px under the item
					// top and the caption 2 px under the image, the same offsets
					// ArrangeGroupFullItemSelection uses.
					foreach( ButtonBarItem item in this.activeGroup.Items )
					{
						if( !hori )
						{
							item.BoundsY = item.BoundsY - groupsHeight;
							if( !fullItem )
								item.TextBoundsY = item.Boundaries.Bottom + 2;
							else
							{
								item.ImageBoundsY = item.Boundaries.Y + 5;
								item.TextBoundsY = item.ImageBoundaries.Bottom + 2;
							}
						}
						else
						{
							item.BoundsX = item.BoundsX - itemHeight;
							if( !fullItem )
								item.TextBoundsX = item.TextBoundsX - itemHeight;
							else
							{
								// In full-item horizontal mode the caption's left edge is tied to
								// the item's left edge instead of being shifted.
								item.TextBoundsX = item.Boundaries.Left;
								item.ImageBoundsX = item.ImageBoundsX - itemHeight;
							}
						}
					}

					Invalidate( this.clientArea );

					// Here pimItem becomes firstVisibleItem in both orientations, but only when
					// its index is higher.
					if( pimItem != null )
					{
						if( this.firstVisibleItem.Index < pimItem.Index )
							this.firstVisibleItem = pimItem;
					}
					if( this.firstVisibleItem != null )
					{
						if( this.firstVisibleItem.Index > 0 )
						{
							if( !this.primaryHelper.Enabled )
								this.primaryHelper.SetMode( true );
						}
					}

					// Large icons test the caption's far edge rather than the box's, since the
					// caption lies below or beyond the box.
					if( !hori )
					{
						if( iterItem.TextBounds.Bottom < this.clientArea.Bottom )
							this.secondaryHelper.SetMode( false );
					}
					else
					{
						if( iterItem.TextBounds.Right < this.clientArea.Right )
							this.secondaryHelper.SetMode( false );
					}
				}
			}
			catch
			{
			}
		}

		/// <summary>
		/// Gets or sets the ImageList that contains the Image objects used by the ButtonBarGroup objects and ButtonBarItem objects with small icons.
		/// </summary>
		[Description( "The ImageList that contains the Image objects used by the ButtonBarGroup objects and ButtonBarItem objects with small icons." )]
		[DefaultValue( null )]
		public ImageList SmallImageList
		{
			get
			{
				return this.smallImageList;
			}
			set
			{
				// Only a different list reference triggers a layout pass; assigning the current
				// list does nothing.
				if( this.smallImageList != value )
				{
					this.smallImageList = value;
					RefreshLayout(false);
				}
			}
		}

		/// <summary>
		/// Indicates the location of the scroll buttons in the ButtonBar.
		/// </summary>
		[Description( "Indicates the location of the scroll buttons in the ButtonBar." )]
		[DefaultValue( ScrollLocation.ItemsLevel )]
		public ScrollLocation ScrollLocation
		{
			get
			{
				return this.scrollLocation;
			}
			set
			{
				if( this.scrollLocation != value )
				{
					// secondaryHelper and primaryHelper get the same reset, with the new location, before the layout pass
					// runs.
					this.scrollLocation = value;
					this.secondaryHelper.SetMode( true );
					this.secondaryHelper.Bounds = Rectangle.Empty;
					this.secondaryHelper.ScrollLocation = value;
					this.primaryHelper.SetMode( true );
					this.primaryHelper.Bounds = Rectangle.Empty;
					this.primaryHelper.ScrollLocation = value;
					RefreshLayout(true);
				}
			}
		}

		/// <summary>
		/// Gets or sets the ImageList that contains the Image objects to use when displaying ButtonBarItems as large icons in the ButtonBar.
		/// </summary>
		[Description( "The ImageList that contains the Image objects to use when displaying ButtonBarItems as large icons in the ButtonBar." )]
		[DefaultValue( null )]
		public ImageList LargeImageList
		{
			get
			{
				return this.largeImageList;
			}
			set
			{
				// Only a different list reference triggers a layout pass.
				if( this.largeImageList != value )
				{
					this.largeImageList = value;
					RefreshLayout(false);
				}
			}
		}

		/// <summary>
		/// Order of precedence: customSmallImageSize, the group's Icon, its Image, the small list's size, then 16x16.
		/// Groups use small-icon sizes in every view. A value equal to Size.Empty counts as unset.
		/// </summary>
		private Size GetGroupImageSize( ButtonBarGroup group )
		{
			if( this.customSmallImageSize != Size.Empty )
				return this.customSmallImageSize;
			else if( group.Icon != null )
				return group.Icon.Size;
			else if( group.Image != null )
				return group.Image.Size;
			else if( this.smallImageList != null )
				return this.smallImageList.ImageSize;
			else
				return new Size( 16, 16 );
		}

		/// <summary>
		/// Large icons use largeImageSize, Icon, Image, largeImageList, then 32x32. Every other view uses the small-icon
		/// chain.
		/// </summary>
		private Size GetItemImageSize( ButtonBarItem item )
		{
			if( item.Group.View == ButtonBarView.LargeIcons )
			{
				if( this.largeImageSize != Size.Empty )
					return this.largeImageSize;
				else if( item.Icon != null )
					return item.Icon.Size;
				else if( item.Image != null )
					return item.Image.Size;
				else if( this.largeImageList != null )
					return this.largeImageList.ImageSize;
				else
					return new Size( 32, 32 );
			}
			else
			{
				if( this.customSmallImageSize != Size.Empty )
					return this.customSmallImageSize;
				else if( item.Icon != null )
					return item.Icon.Size;
				else if( item.Image != null )
					return item.Image.Size;
				else if( this.smallImageList != null )
					return this.smallImageList.ImageSize;
				else
					return new Size( 16, 16 );
			}
		}

		/// <summary>
		/// Height is the taller of font height (truncated) and icon height, plus 6. Example: 13 px
		/// font and 16 px icon give 22. Focused groups add hoverGroupFormatStyle.
		/// </summary>
		private int MeasureGroupHeight( Graphics g, ButtonBarGroup group, ButtonBarFormatStyle innerStyle )
		{
			int height;
			ButtonBarFormatStyle f1 = innerStyle.Merge(group.FormatStyle);
			if( ( group.state & ItemState.Focus ) != 0 )
				f1 = f1.Merge(hoverGroupFormatStyle);
			Font ft1 = f1.GetFont(this.Font);
			height = (int)ft1.GetHeight( g );
			int size1 = GetGroupImageSize(group).Height;
			if( size1 > height )
				height = size1;
			return height + 6;
		}

		/// <summary>
		/// Works like MeasureGroupHeight, but uses the font of innerStyle exactly as passed and the
		/// item's image size, e.g. a 13 px font with a 32 px large icon gives 38. Callers pass a
		/// style already merged with the item's FormatStyle.
		/// </summary>
		private int MeasureItemHeight( Graphics g, ButtonBarItem item, ButtonBarFormatStyle innerStyle )
		{
            int height;

            Font ft1 = innerStyle.GetFont(this.Font);
			height = (int)ft1.GetHeight( g );
			int size1 = GetItemImageSize(item).Height;
			if( size1 > height )
				height = size1;
            return height + 6;
		}

		/// <summary>
		/// Horizontal layout for every view except full-item large icons. Large icons form one row,
		/// left to right. Other views fill columns top-down and start a new column to the right
		/// whenever the next item would cross clientArea.Bottom.
		/// </summary>
		private void ArrangeGroupHorizontal( Graphics g, ButtonBarGroup group, ButtonBarFormatStyle backStyle )
		{
			ButtonBarFormatStyle f1, f2, f3 = null;
			f1 = backStyle.Merge(itemsFormatStyle);
			f2 = f1.Merge(group.ItemsFormatStyle);
			StringFormat sf1 = new StringFormat();
			sf1.Alignment = StringAlignment.Center;
			sf1.LineAlignment = StringAlignment.Center;
			int maxX, lineHeight, maxHeight;
			int currY = this.clientArea.Top;
			Font ft1 = null;
			// When firstVisibleItem is missing or hidden, the first visible item of activeGroup
			// (not of group) replaces it and layout starts at clientArea.Left. Otherwise layout
			// starts at firstVisibleItem's current left, so a scrolled position carries over.
			if( this.firstVisibleItem == null || !this.firstVisibleItem.Visible )
			{
				this.firstVisibleItem = GetFirstVisibleItem(this.activeGroup);
				maxX = this.clientArea.Left;
			}
			else
			{
				maxX = this.firstVisibleItem.Boundaries.Left;
			}

			if( this.firstVisibleItem == null )
				return;

			int index, imageWidth;
			Size size;
			int itemHeight, currWidth;
			ButtonBarItem item;
			Rectangle rect1, rect2;
			int previousIndex;
			ArrayList list1;
			int width;
			ButtonBarItem tempItem;
			Font ft;
			int currPos;
			ButtonBarItem item1;
			Font ft2;
			int topSpace, lastTopSpace;
			if( group.View == ButtonBarView.LargeIcons )
			{
				imageWidth = 32;
				maxHeight = 32;
				lineHeight = (int)f2.GetFont(this.Font).GetHeight( g );
				// The row is centred for a block of icon height + 3 + two caption lines, using 32
				// px before any item is read. It is not offset by clientArea.Top. Example: height
				// 100 and a 13 px font give (100 - 32 - 3 - 26) / 2 = 19.
				currY = ( this.clientArea.Height - ( maxHeight + 3 + lineHeight * 2 ) ) / 2;
				maxX = this.clientArea.Left + 12;
				for( index = this.firstVisibleItem.Index; index < group.Items.Count; index++ )
				{
					item = group.Items[index];
					if( item.Visible )
					{
						f3 = f2.Merge(item.FormatStyle);
						ft1 = f3.GetFont(this.Font);
						size = GetItemImageSize( item );
						imageWidth = size.Width;
						maxHeight = size.Height;

						rect1 = new Rectangle( maxX, currY, imageWidth, maxHeight );
						// Inflate(2, 2) adds a 2 px margin on each side, so a 32 px icon gets a
						// 36x36 box whose left is maxX - 2.
						rect1.Inflate( 2, 2 );
						item.Boundaries = rect1;
						// The caption box is 10 px wider than the box on each side. Its height is
						// the text wrapped and centred at that width, plus 6.
						rect2 = new Rectangle( rect1.Left - 10, item.Boundaries.Bottom, item.Boundaries.Width + 20, this.clientArea.Bottom - item.Boundaries.Bottom );
						rect2.Height = (int)g.MeasureString(item.Text, ft1, rect2.Width, sf1 ).Height + 6;

						item.TextBounds = rect2;

						// Caption boxes end up 5 px apart. With a 32 px icon, a caption runs from
						// maxX - 12 to maxX + 44, and the next one starts at maxX + 61 - 12 = maxX
						// + 49.
						maxX = maxX + item.Boundaries.Width + 25;
					}
				}

				// Items before firstVisibleItem headerGroupVisible leftward from firstVisibleItem's caption box. Their caption boxes are not
				// measured and run down to clientArea.Bottom.
				if( this.firstVisibleItem.Index > 0 )
				{
					maxX = this.firstVisibleItem.TextBounds.Left - 5;
					for( previousIndex = this.firstVisibleItem.Index - 1; previousIndex >= 0; previousIndex-- )
					{
						item = group.Items[previousIndex];
						if( item.Visible )
						{
							Size size4 = GetItemImageSize( item );
							// Width matches the forward box width (image + 4), but height is only
							// inflated vertically, so the box keeps the image height plus 4.
							width = size4.Width + 4;
							maxHeight = size4.Height;
							// The caption spans from maxX to maxX + width + 20, so its right edge
							// sits 5 px left of the previous caption. maxX then ends at rect3.Left
							// - 15, which is maxX - 5, keeping that 5 px gap for the next item.
							maxX = maxX - ( width + 20 );

							Rectangle rect3 = new Rectangle( maxX + 10, currY, width, maxHeight );
							rect3.Inflate( 0, 2 );
							item.Boundaries = rect3;
							Rectangle rect4 = new Rectangle( maxX, item.Boundaries.Bottom, item.Boundaries.Width + 20, this.clientArea.Bottom - item.Boundaries.Bottom );
							item.TextBounds = rect4;

							maxX = rect3.Left - 15;
						}
					}
				}
			}
			else
			{
				// Small-icon text is measured on one line, so only its width grows with the text.
				sf1.FormatFlags |= StringFormatFlags.NoWrap;
				width = 0;
				list1 = new ArrayList();
				for( index = this.firstVisibleItem.Index; index < group.Items.Count; index++ )
				{
					tempItem = group.Items[index];
					if( tempItem.Visible )
					{
						f3 = f2.Merge(tempItem.FormatStyle);
						size = GetItemImageSize( tempItem );
						// Item width is image + 9, plus text width + 3 when there is text.
						// Example: a 16 px icon and 50 px of text give 78.
						currWidth = size.Width + 9;
						if( tempItem.Text.Length > 0 )
						{
							ft = f3.GetFont(this.Font);
							currWidth += (int)g.MeasureString( tempItem.Text, ft, 0, sf1 ).Width + 3;
						}
						// TextBoundsW is cleared here and filled with the column's widest width
						// once the column closes.
						tempItem.TextBoundsW = 0;
						itemHeight = this.MeasureItemHeight( g, tempItem, f3 );
						// When an item would cross clientArea.Bottom, the column closes and a new one
						// starts one column width to the right. Every item in the closed column
						// gets the column's widest width.
						if( itemHeight + currY > this.clientArea.Bottom )
						{
							maxX += width;
							currY = this.clientArea.Top;
							foreach( ButtonBarItem iter in list1 )
							{
								iter.TextBoundsW = width;
							}
							width = currWidth;
							list1.Clear();
						}
						if( currWidth > width ) width = currWidth;
						tempItem.Boundaries = new Rectangle( maxX, currY, currWidth, itemHeight );
						currY = currY + itemHeight;
						list1.Add( tempItem );

						// Merge may return f2 itself, and only a separate merged object is
						// disposed, so the shared group style stays usable for the next item.
						if( f3 != f2 )
							f3.DisposeResources();
						f3 = null;
					}
				}

				// The last column never crosses the bottom, so its items get their common width
				// here.
				foreach( ButtonBarItem iter in list1 )
				{
					iter.TextBoundsW = width;
				}

				list1.Clear();

				if( this.firstVisibleItem.Index > 0 )
				{
					width = 0;
					// Earlier items fill columns from clientArea.Bottom upward at clientArea.Left.
					// Each closed column is then moved into place, as the comments below describe.
					currY = this.clientArea.Bottom;
					maxX = this.clientArea.Left;
					for( currPos = this.firstVisibleItem.Index - 1; currPos >= 0; currPos-- )
					{
						item1 = group.Items[currPos];
						if( item1.Visible )
						{
							f3 = f2.Merge(item1.FormatStyle);
							size = GetItemImageSize( item1 );
							currWidth = size.Width + 9;
							if( item1.Text.Length > 0 )
							{
								ft2 = f3.GetFont(this.Font);
								currWidth += (int)g.MeasureString( item1.Text, ft2, 0, sf1 ).Width + 3;
							}
							if( currWidth > width ) width = currWidth;
							item1.TextBoundsW = 0;
							itemHeight = this.MeasureItemHeight( g, item1, f3 );
							currY = currY - itemHeight;
							item1.Boundaries = new Rectangle( maxX, currY, currWidth, itemHeight );
							list1.Add( item1 );
                            // The check assumes the next item is as tall as this one. The column
                            // closes once another item of that height would cross clientArea.Top.
                            if (currY - itemHeight < this.clientArea.Top)
                            {
                                maxX -= width;
                                topSpace = currY - this.clientArea.Top;
                                foreach (ButtonBarItem iter in list1)
                                {
                                    iter.TextBoundsW = width;
                                    // A closed column is moved left by its own width and up by its
                                    // unused top space, so it starts at clientArea.Top. Columns before firstVisibleItem
                                    // therefore pile up leftward from clientArea.Left.
                                    iter.BoundsX = iter.BoundsX - width;
                                    iter.BoundsY = iter.BoundsY - Math.Abs(topSpace);
                                }
                                currY = this.clientArea.Bottom;
                                width = 0;
                                list1.Clear();
                            }

							if( f3 != f2 )
								f3.DisposeResources();
							f3 = null;
						}
					}
				}

				// The unfinished last column gets the same move: left by its width and up by its
				// unused space. Example: a column that reached clientArea.Top + 30 moves up 30 px.
				lastTopSpace = currY - this.clientArea.Top;
				foreach( ButtonBarItem iter in list1 )
				{
					iter.TextBoundsW = width;
					iter.BoundsX = iter.BoundsX - width;
					iter.BoundsY = iter.BoundsY - Math.Abs(lastTopSpace);
				}
				list1.Clear();
			}

			// Only styles created by Merge here are disposed; backStyle belongs to the caller.
			if( f2 != f1 )
				f2.DisposeResources();
			if( f1 != backStyle )
				f1.DisposeResources();
			
		}

		/// <summary>
		/// Lays out large icons when the whole item can be selected. In vertical orientation, each
		/// item spans the client width, with the image 5 px below the item top and the caption
		/// under it. In horizontal orientation, each item is a column as tall as the client area
		/// and as wide as its icon + 24.
		/// </summary>
		private void ArrangeGroupFullItemSelection( Graphics g, ButtonBarGroup group, ButtonBarFormatStyle backStyle )
		{
			ButtonBarFormatStyle groupFormat = backStyle.Merge(itemsFormatStyle);
			ButtonBarFormatStyle innerStyle = groupFormat.Merge(group.ItemsFormatStyle);
			ButtonBarFormatStyle itemStyle;
			int maxY = this.clientArea.Top;
			int maxHeight;
			int maxWidth;
			Size size;
			int maxX = this.clientArea.Left;

			if( this.firstVisibleItem == null || !this.firstVisibleItem.Visible )
			{
				this.firstVisibleItem = GetFirstVisibleItem(this.activeGroup);
			}

			int wid, hei;
			// This list-wide size is only used by the horizontal branch to centre the icon row,
			// before any item's own size is read.
			if( this.largeImageList != null )
			{
				wid = this.largeImageList.ImageSize.Width;
				hei = this.largeImageList.ImageSize.Height;
			}
			else
			{
				wid = 32;
				hei = 32;
			}

			if( this.firstVisibleItem == null )
				return;

			int cenetedX;
			StringFormat sf1 = new StringFormat();
			sf1.Alignment = StringAlignment.Center;
			// FitBlackBox lets glyph overhangs extend past the layout box instead of being cut by
			// it.
			sf1.FormatFlags |= StringFormatFlags.FitBlackBox;

			int index;
			Font tempFont;
			Rectangle tempRect;
			int previousIndex;
			ButtonBarItem iter;
			Font font;
			Rectangle tempVisibleRect;
			int columnIndex, previousColumnIndex;
			ButtonBarItem item1;
			Font ft1;
			if( this.orientation == ButtonBarOrientation.Vertical )
			{
				maxWidth = this.clientArea.Width;
				for( index = this.firstVisibleItem.Index; index < group.Items.Count; index++ )
				{
					item1 = group.Items[index];
					if( item1.Visible )
					{
						itemStyle = innerStyle.Merge(item1.FormatStyle);
						size = GetItemImageSize(item1);
						wid = size.Width;
						hei = size.Height;
						// Example: width 100 and a 32 px icon give 34. The value is not offset by
						// maxX.
						cenetedX = ( maxWidth - wid ) / 2;
						ft1 = itemStyle.GetFont(this.Font);

						// The caption starts 7 px under the icon top offset, i.e. 2 px below the
						// image, which is placed at maxY + 5. Its width is widened by 1 and
						// re-centred after measuring.
						tempRect = new Rectangle( maxX, maxY + hei + 7, maxWidth, (int)( ft1.GetHeight(g) ) );
						tempRect.Height = (int)g.MeasureString(item1.Text, ft1, tempRect.Width, sf1 ).Height;
						tempRect.Width = tempRect.Width + 1;
						tempRect.X = maxX + ( maxWidth - tempRect.Width )/2;
						item1.TextBounds = tempRect;

						// Item height runs from its top to 5 px below the caption. Example: a 32
						// px icon and a 15 px caption give 5 + 32 + 2 + 15 + 5 = 59.
						maxHeight = item1.TextBounds.Bottom + 5 - maxY;

						item1.Boundaries = new Rectangle( maxX, maxY, maxWidth, maxHeight );
						item1.ImageBoundaries = new Rectangle( cenetedX, maxY + 5, wid, hei );
						maxY = item1.Boundaries.Bottom;

						if( itemStyle != innerStyle )
							itemStyle.DisposeResources();
						itemStyle = null;
					}
				}

				if( this.firstVisibleItem.Index > 0 )
				{
					maxY = this.firstVisibleItem.Boundaries.Top;
					for( previousIndex = this.firstVisibleItem.Index - 1; previousIndex >= 0; previousIndex-- )
					{
						iter = group.Items[previousIndex];
						if( iter.Visible )
						{
							itemStyle = innerStyle.Merge(iter.FormatStyle);
							size = GetItemImageSize(iter);
							wid = size.Width;
							hei = size.Height;
							cenetedX = ( maxWidth - wid ) / 2;
							font = itemStyle.GetFont(this.Font);
							tempVisibleRect = new Rectangle( maxX, 0, maxWidth, (int)font.GetHeight( g ) );
							tempVisibleRect.Size = g.MeasureString( iter.Text, font, tempVisibleRect.Width, sf1 ).ToSize();
							tempVisibleRect.Width = tempVisibleRect.Width + 1;
							tempVisibleRect.X = maxX + ( maxWidth - tempVisibleRect.Width ) / 2;
							iter.TextBounds = tempVisibleRect;

							// icon + caption + 12 repeats the forward height (5 above, 2 between,
							// 5 below), e.g. 32 + 15 + 12 = 59. The caption was measured at y 0,
							// so it is moved 2 px under the image afterwards.
							maxHeight = iter.TextBounds.Height + hei + 12;
							maxY = maxY - maxHeight;
							iter.Boundaries = new Rectangle( maxX, maxY, maxWidth, maxHeight );
							iter.ImageBoundaries = new Rectangle( cenetedX, maxY + 5, wid, hei );
							iter.TextBoundsY = iter.ImageBoundaries.Bottom + 2;

							if( itemStyle != innerStyle )
								itemStyle.DisposeResources();
							itemStyle = null;
						}
					}

				}
			}
			else
			{
				// maxY is reused as two lines of caption height. `height` is the shared icon top,
				// centred from the list-wide size before any per-item size is read. Example: clientArea
				// 100 high, 13 px font, 32 px icon gives clientArea.Top + (100 - 32 - 26) / 2 = clientArea.Top +
				// 21.
				maxHeight = this.clientArea.Bottom - this.clientArea.Top;
				maxY = (int)innerStyle.GetFont( this.Font ).GetHeight(g) * 2;

				int height = this.clientArea.Top;
				height += (maxHeight - hei - maxY )/2;
				for( columnIndex = this.firstVisibleItem.Index; columnIndex < group.Items.Count; columnIndex++ )
				{
					iter = group.Items[columnIndex];
					if( iter.Visible )
					{
						itemStyle = innerStyle.Merge(iter.FormatStyle);
						size = GetItemImageSize(iter);
						wid = size.Width;
						hei = size.Height;
						// Each column is 12 px wider than the icon on both sides, and the image is
						// centred within it at the shared top `height`.
						maxWidth = wid + 24;
						cenetedX = ( maxWidth - wid ) / 2 + maxX;
						ft1 = itemStyle.GetFont(this.Font);

						tempVisibleRect = new Rectangle( maxX, height + hei + 4, maxWidth, (int)( ft1.GetHeight( g )));
						tempVisibleRect.Height = (int)g.MeasureString(iter.Text, ft1, tempVisibleRect.Width, sf1 ).Height;
						iter.TextBounds = tempVisibleRect;

						// The item box covers the whole client height, whatever the icon and
						// caption sizes.
						iter.Boundaries = new Rectangle( maxX, clientArea.Y, maxWidth, maxHeight );

						iter.ImageBoundaries = new Rectangle( cenetedX, height, wid, hei ); 
						maxX = iter.Boundaries.Right;

						if( itemStyle != innerStyle )
							itemStyle.DisposeResources();
						itemStyle = null;

					}
				}

				if( this.firstVisibleItem.Index > 0 )
				{
					// Earlier items line up leftward from firstVisibleItem's left edge, one column
					// width each.
					maxX = this.firstVisibleItem.Boundaries.Left;
					for( previousColumnIndex = this.firstVisibleItem.Index - 1; previousColumnIndex >= 0; previousColumnIndex-- )
					{
						item1 = group.Items[previousColumnIndex];
						if( item1.Visible )
						{
							itemStyle = innerStyle.Merge(item1.FormatStyle);
							size = GetItemImageSize(item1);
							wid = size.Width;
							hei = size.Height;
							maxWidth = wid + 24;
							maxX = maxX - maxWidth;
							cenetedX = ( maxWidth - wid ) / 2 + maxX;
							tempFont = itemStyle.GetFont(this.Font);

							tempRect = new Rectangle( maxX, height + hei + 4, maxWidth, (int)( tempFont.GetHeight( g )));
							tempRect.Height = (int)g.MeasureString(item1.Text, tempFont, tempRect.Width, sf1 ).Height;
							item1.TextBounds = tempRect;

							item1.Boundaries = new Rectangle( maxX, clientArea.Y, maxWidth, maxHeight );

							item1.ImageBoundaries = new Rectangle( cenetedX, height, wid, hei ); 

							if( itemStyle != innerStyle )
								itemStyle.DisposeResources();
							itemStyle = null;

						}
					}
				}
			}

			// Only styles created here by Merge are disposed, never backStyle.
			if( innerStyle != groupFormat )
				innerStyle.DisposeResources();
			if( groupFormat != backStyle )
				groupFormat.DisposeResources();
		}

		/// <summary>
		/// Entry point for item layout of one group. Null and container groups are skipped.
		/// Full-item large icons and horizontal orientation go to their own methods. Otherwise
		/// small icons become full-width rows and large icons a centred vertical stack.
		/// </summary>
		private void ArrangeGroup( Graphics g, ButtonBarGroup group, ButtonBarFormatStyle backStyle )
		{
			if( group == null || group.Container )
				return;

			ButtonBarFormatStyle f1 = backStyle.Merge(itemsFormatStyle);
			ButtonBarFormatStyle f2 = f1.Merge(group.ItemsFormatStyle);
			ButtonBarFormatStyle f3, f4;
			// An empty or hidden group gets no layout, but its merged styles are still disposed
			// below.
			if( group.Items.Count > 0 && group.Visible )
			{
				if( ( group.View == ButtonBarView.LargeIcons ) && ( this.selectionArea == SelectionArea.FullItem ) )
				{
					ArrangeGroupFullItemSelection( g, group, backStyle );
					return;
				}

				if( this.Orientation == ButtonBarOrientation.Horizontal )
				{
					ArrangeGroupHorizontal( g, group, backStyle );
					return;
				}

				int y;
				// Layout starts at firstVisibleItem's top when firstVisibleItem is visible, else at clientArea.Top.
				if( this.firstVisibleItem == null || !this.firstVisibleItem.Visible )
				{
					this.firstVisibleItem = GetFirstVisibleItem(this.activeGroup);
					y = this.clientArea.Top;
				}
				else
				{
					y = this.firstVisibleItem.Boundaries.Top;
				}

				if( this.firstVisibleItem == null )
					return;

				Font ft1;
				int hei;
                if (group.View == ButtonBarView.SmallIcons)
                {
					StringFormat sf1 = new StringFormat();
					sf1.FormatFlags |= StringFormatFlags.NoWrap;

					int index, width;
					int previousIndex;
					for( index = this.firstVisibleItem.Index; index < group.Items.Count; index++ )
					{
						ButtonBarItem item = group.Items[index];
						if( item.Visible )
						{
							f4 = f2.Merge(item.FormatStyle);
							f3 = f4.Merge(hoverItemFormatStyle);
							// Width is image + 9, plus text + 3, measured with the font of the
							// style that includes hoverItemFormatStyle. Row height uses f4,
							// without the hover layer.
							width = GetItemImageSize(item).Width + 9;
							if( item.Text.Length > 0 )
							{
								ft1 = f3.GetFont(this.Font);
								width = width + (int)g.MeasureString(item.Text, ft1, 0, sf1 ).Width + 3;
							}
							item.TextBoundsW = width;
							hei = this.MeasureItemHeight( g, item, f4 );

							// Rows span the full client width. TextBoundsW holds the content width
							// computed above.
							item.Boundaries = new Rectangle( this.clientArea.Left, y, this.clientArea.Width, hei );
							
							y = y + hei;

							if( f3 != f4 )
								f3.DisposeResources();
							if( f4 != f2 )
								f4.DisposeResources();
							f4 = null;
						}
					}

					// Items before firstVisibleItem stack upward from firstVisibleItem's top, one measured height each.
					if( this.firstVisibleItem.Index > 0 )
					{
						y = this.firstVisibleItem.Boundaries.Top;
						for( previousIndex = this.firstVisibleItem.Index - 1; previousIndex >= 0; previousIndex-- )
						{
							ButtonBarItem item = group.Items[previousIndex];
							if( item.Visible )
							{
								f4 = f2.Merge(item.FormatStyle);
								width = GetItemImageSize(item).Width + 9;
								if( item.Text.Length > 0 )
								{
									// Earlier rows measure text with f4, so no hover layer is
									// applied here.
									ft1 = f4.GetFont(this.Font);
									width = width + (int)g.MeasureString( item.Text, ft1, 0, sf1 ).Width + 3;
								}
								item.TextBoundsW = width;
								int itemHeight = this.MeasureItemHeight( g, item, f4 );
								y = y - itemHeight;
								item.Boundaries = new Rectangle( this.clientArea.Left, y, this.clientArea.Width, itemHeight );

								if( f4 != f2 )
									f4.DisposeResources();
								f4 = null;

							}
						}

						sf1.Dispose();
					}
				}
				else if( group.View == ButtonBarView.LargeIcons )
				{
					int imageWidth, imageHeight;
					if( this.largeImageList != null )
					{
						imageWidth = this.largeImageList.ImageSize.Width;
						imageHeight = this.largeImageList.ImageSize.Height;
					}
					else
					{
						imageWidth = 32;
						imageHeight = 32;
					}
					// Icons are centred on workArea's width, not offset by its left edge. Example:
					// width 120 and a 32 px icon give 44, so the inflated box spans 42 to 78.
					int left = ( this.workArea.Width - imageWidth ) / 2;
					// The +2 cancels the Inflate(2, 2) below, so firstVisibleItem keeps its earlier
					// ClientArea.Top. From clientArea.Top, +10 leaves an 8 px top margin.
					if( y == this.clientArea.Top )
						y += 10;
					else
						y += 2;

					StringFormat sf1 = new StringFormat();
					sf1.Alignment = StringAlignment.Center;
					sf1.FormatFlags = StringFormatFlags.FitBlackBox;

					ButtonBarItem tempVisibleItem;
					Rectangle rect1, rect2;
					Size size1 = Size.Empty;

					int index;
					for( index = this.firstVisibleItem.Index; index < group.Items.Count; index++ )
					{
						tempVisibleItem = group.Items[index];
						if( tempVisibleItem.Visible )
						{
							f4 = f2.Merge(tempVisibleItem.FormatStyle);

							size1 = GetItemImageSize( tempVisibleItem );
							imageWidth = size1.Width;
							imageHeight = size1.Height;

							left = ( this.workArea.Width - imageWidth ) / 2;

							rect1 = new Rectangle( left, y, imageWidth, imageHeight );
							rect1.Inflate( 2, 2 );
							tempVisibleItem.Boundaries = rect1;

							ft1 = f4.GetFont(this.Font);
							// The caption is measured centred at the client width, centred
							// horizontally, then inflated 3 px. Its top therefore ends 2 px under
							// the box.
							rect2 = new Rectangle( 0, tempVisibleItem.Boundaries.Bottom + 5, this.clientArea.Width, (int)ft1.GetHeight(g) );
							rect2.Size = g.MeasureString(tempVisibleItem.Text, ft1, rect2.Width, sf1 ).ToSize();
							rect2.X = this.clientArea.Left + ( this.clientArea.Width - rect2.Width ) / 2;
							rect2.Inflate( 3, 3 );
							tempVisibleItem.TextBounds = rect2;

							// The next icon starts 10 px below the inflated caption.
							y = tempVisibleItem.TextBounds.Bottom + 10;

							if( f4 != f2 )
								f4.DisposeResources();
							f4 = null;
						}
					}

					if( this.firstVisibleItem.Index > 0 )
					{
						y = this.firstVisibleItem.Boundaries.Top;
						for( int previousIndex = this.firstVisibleItem.Index - 1; previousIndex >= 0; previousIndex-- )
						{
							tempVisibleItem = group.Items[previousIndex];
							if( tempVisibleItem.Visible )
							{
								f4 = f2.Merge( tempVisibleItem.FormatStyle );
								Size size3 = GetItemImageSize( tempVisibleItem );
								imageWidth = size3.Width;
								imageHeight = size3.Height;

								left = ( this.workArea.Width - imageWidth ) / 2;

								rect1 = new Rectangle( left, y, imageWidth, imageHeight );
								rect1.Inflate( 2, 2 );
								tempVisibleItem.Boundaries = rect1;

								ft1 = f4.GetFont(this.Font);
								rect2 = new Rectangle( 0, tempVisibleItem.Boundaries.Bottom + 5, this.clientArea.Width, (int)ft1.GetHeight(g) );
								rect2.Size = g.MeasureString(tempVisibleItem.Text, ft1, rect2.Width, sf1 ).ToSize();
								rect2.X = this.clientArea.Left + ( this.clientArea.Width - rect2.Width ) / 2;
								rect2.Inflate( 3, 3 );
								tempVisibleItem.TextBounds = rect2;
								
								// Going upward, y drops by 10 + caption height + box height. The
								// box top is then set to y, and the caption moves to the box
								// bottom.
								y = y - ( 10 + tempVisibleItem.TextBounds.Height  + tempVisibleItem.Boundaries.Height );
								tempVisibleItem.BoundsY = y;
								tempVisibleItem.TextBoundsY = tempVisibleItem.Boundaries.Bottom;

								if( f4 != f2 )
									f4.DisposeResources();
								f4 = null;
							}
						}

					}
				}
			}
			if( f2 != f1 )
				f2.DisposeResources();
			if( f1 != backStyle )
				f1.DisposeResources();
		}

		/// <summary>
		/// Walks groups from the end and stops at the first selected group, so only groups after it get
		/// headers. With none selected, every group gets one. Headers stack leftward from workArea.Right,
		/// each as wide as its measured height.
		/// </summary>
		private void ArrangeGroups( Graphics g, ButtonBarFormatStyle backStyle )
		{
			int curr_y = this.workArea.Top;
			int posX = this.workArea.Right;
			int height = this.workArea.Height;
			int maxWidth;
			// Groups are scanned from the last one, so headers of later groups are placed first
			// and nearest to the far edge.
			int min = this.groups.Count - 1;
			while( min >= 0 )
			{
				ButtonBarGroup iter = this.groups[min];
				if( iter.Selected )
					break;
				if( iter.Visible )
				{
					maxWidth = this.MeasureGroupHeight( g, iter, backStyle );
					posX -= maxWidth;
					Rectangle rect1 = new Rectangle( posX, curr_y, maxWidth, height );
					iter.SetHeaderBounds(rect1);
					// A container group's control is created on first need, tied once to this bar
					// and group, and hidden during this pass. hasContainerGroups records that one
					// was seen.
					if( iter.Container )
					{
						hasContainerGroups = true;
						if( iter.ContainerControl == null )
							UpdateGroupContainer( iter );
						ButtonBarContainerControl grp = iter.ContainerControl;
						if( grp.bar == null )
						{
							grp.bar = this;
							grp.currentGroup = iter;
						}
						grp.Visible = false;
					}
				}
				else
				{
					// A hidden group gets empty header bounds and its container is hidden, so it
					// takes no room.
					if( iter.ContainerControl != null )
						iter.ContainerControl.Visible = false;
					iter.SetHeaderBounds(Rectangle.Empty);
				}
				min--;
			}
			// clientArea ends where the headers begin, e.g. workArea.Right 200 with two 22 px headers and
			// clientArea.Left 0 gives a width of 156.
			clientArea.Width = posX - clientArea.Left;
		}

		/// <summary>
		/// Vertical form of ArrangeGroups. From the last group back to the selected one, each
		/// visible group gets a header as wide as workArea and as tall as its measured height,
		/// stacked upward from workArea.Bottom.
		/// </summary>
		private void ArrangeGroupsVertical( Graphics g, ButtonBarFormatStyle backStyle )
		{
			int curr_Bottom = this.workArea.Bottom;
			int height = 0;
			int min = this.groups.Count - 1;
			while( min >= 0 )
			{
				ButtonBarGroup iter = this.groups[min];
				if( iter.Selected )
					break;
				if( iter.Visible )
				{
					height = this.MeasureGroupHeight( g, this.groups[min], backStyle );
					curr_Bottom -= height;
					Rectangle rect1 = new Rectangle( this.workArea.Left, curr_Bottom, this.workArea.Width, height );
					this.groups[min].SetHeaderBounds(rect1);
					if( iter.Container )
					{
						hasContainerGroups = true;
						if( iter.ContainerControl == null )
							UpdateGroupContainer( iter );
						ButtonBarContainerControl grp = iter.ContainerControl;
                        if (grp.bar == null)
                        {
                            grp.bar = this;
                            grp.currentGroup = iter;
                        }
						grp.Visible = false;
					}
				}
				else
                {
					if( iter.ContainerControl != null )
						iter.ContainerControl.Visible = false;
                    this.groups[min].SetHeaderBounds(Rectangle.Empty);
                }
				min--;
			}

			// Same rule bottom-up, e.g. workArea.Bottom 300 with two 22 px headers gives clientArea a bottom of
			// 256.
			clientArea.Height = curr_Bottom - clientArea.Top;
		}

		/// <summary>
		/// Gets or sets a value indicating whether the header of the groups are visible.
		/// </summary>
		[Description( "Gets or sets a value indicating whether the header of the groups are visible." )]
		[DefaultValue( true )]
		public bool HeaderGroupVisible
		{
			get
			{
				return headerGroupVisible;
			}
			set
			{
				// Only an actual change of the flag triggers a layout pass.
				if( headerGroupVisible != value )
				{
					headerGroupVisible = value;
					RefreshLayout(false);
				}
			}
		}
	}
}
