using System;
using System.Data;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Janus.Windows.TimeLine.Design;
using Janus.Windows.TimeLine.Internal;
using System.Globalization;
using Janus.Windows.Common;
using System.ComponentModel;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Represents a TimeLine control.
	/// </summary>
	public partial class TimeLine : ScrollableBase, ITimeLineOwner, IHourRangeOwner, IDropListOwner, ITimeLineFieldOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl, IJanusFieldOwner, ITextBoxOwner
	{
		#region Private Members

		#endregion

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the TimeLine control. The licence is validated first
		/// (LicenseManager.Validate throws when none is granted), then the components, the item,
		/// layout and style collections, the tiers and the drop-down calendar are made.
		/// </summary>
		public TimeLine()
		{
			ValidateLicense();
			InitForm();
			InitBaseProps();
			dropDownCalendar = CreateDropDownCalendar();
		}

		#endregion

		#region Вabstract Properties
		#endregion

		#region Вabstract Methods
		#endregion

		#region Events

		#region EditEnd
		#endregion

		#region EditStart
		#endregion

		#region GroupsChanged
		#endregion

		#region ItemDoubleClick
		#endregion
		#endregion

		#region Methods

		#region Internal Methods

		/// <summary>
		/// Rebuilds the selection for the zone returned by GetNextZone(focusZone). The scale zones pass firstDate with
		/// that tier's Interval and Count to Floor, and the items zone picks a row. base.Invalidate
		/// runs at the end, except on the early return below.
		/// </summary>
		private void FocusNextZone()
		{
			FocusZone zone = GetNextZone( focusZone );
			FocusZone = zone;
			if ( zone == FocusZone.MiddleTierScale )
			{
				mouseIsDown = false;
				// The top and middle tiers empty selectedItems; the bottom tier branch leaves selectedItems as it is.
				selectedItems.Clear();

				FirstDate = Floor(firstDate, MiddleTier.Interval, MiddleTier.Count);
			}
			else if ( zone == FocusZone.TopTierScale )
			{
				mouseIsDown = false;
				selectedItems.Clear();

				FirstDate = Floor(firstDate, TopTier.Interval, TopTier.Count);
			}
			else if ( zone == FocusZone.Items )
			{
				selectedRange.IsNull = true;
				rangeAnchor = DateTime.MinValue;
				mouseIsDown = false;

				// Rows are walked only when groups has entries and topRow is set. With groups empty, topRow.NodeIndex
				// is passed to FindNextItem with -1 instead.
				if ( groups.Count > 0 && topRow != null )
				{
					RowInfo row = topRow;
					if ( row.RowType != RowType.Group )
					{
						// focusedRow takes the non-group row before GetPreviousGroup() replaces it. If it yields null,
						// the fallback call is made and the method returns before base.Invalidate.
						focusedRow = row;
						row = GetPreviousGroup();

						if ( row == null )
						{
							FindNextItem( null, firstDate, topRow.NodeIndex, -1 );
							return;
						}

						// When row.NodeIndex is less than base.VScroll.Value, base.VScroll.Value is set to row.NodeIndex.
						if ( row.NodeIndex < base.VScroll.Value )
						{
							base.VScroll.Value = row.NodeIndex;
						}
					}

					// focusedItem is cleared, and focusedRow is overwritten with the row finally chosen.
					focusedItem = null;
					focusedRow = row;

					SelectGroupRow( row );
				}
				else if ( topRow != null )
				{
					FindNextItem( null, firstDate, topRow.NodeIndex, -1 );
				}
			}
			else if ( zone == FocusZone.BottomTierScale )
			{
				mouseIsDown = false; 
				FirstDate = Floor(firstDate, BottomTier.Interval, BottomTier.Count);
			}
			base.Invalidate();
		}
		
		/// <summary>
		/// True when (x, y) lies in a band spanning the full client width from its top. With one
		/// tier the band's height is BottomTier.Height; with more tiers it ends at the bottom edge of
		/// MiddleTier.Bounds.
		/// </summary>
		private bool IsInUpperTiers( int x, int y )
		{
			Rectangle r = new Rectangle( ClientRectangle.Left, ClientRectangle.Top
				, ClientRectangle.Width , 0 );
			if ( TimescaleTiers == TimescaleTiers.OneTier )
			{
				r.Height = bottomTier.Height;
			}
			else
			{
				r.Height = middleTier.Bounds.Bottom;
			}

			if ( r.Contains( x, y ) ) { return true; }

			return false;
		}

		#endregion

		#region | Вevents |

		/// <summary>
		/// A left press on an item selects it (a move from here drags it), on a group's expand box
		/// folds or unfolds the group, on a group row selects the group, and on an upper timescale
		/// drops the calendar down when DropDownNavigator is set.
		/// </summary>
		protected override void OnMouseDown( MouseEventArgs e )
		{
			base.OnMouseDown( e );
			Utilities.FocusControl( this );
			if ( e.Button != MouseButtons.Left || !ValidateEdit() )
			{
				return;
			}

			mouseIsDown = true;
			RowInfo row = GetAreaAt( e.X, e.Y );
			switch ( HitTest( e.X, e.Y ) )
			{
				case TimeLineArea.TimeLineItem:
					FocusZone = FocusZone.Items;
					focusedItem = GetItemAt( e.X, e.Y );
					SelectItem( focusedItem );
					focusedRow = row;
					mouseDownLocation = new Point( e.X, e.Y );
					break;
				case TimeLineArea.ExpandBox:
					if ( row.RowType == RowType.Group )
					{
						row.Node.Expanded = !row.Expanded;
						FormatGroupRowList();
						LayoutItems();
						base.Invalidate();
					}
					else
					{
						row.GroupRow.Expanded = !row.GroupRow.Expanded;
						RebuildRows();
					}
					break;
				case TimeLineArea.GroupRow:
					FocusZone = FocusZone.Items;
					focusedItem = null;
					focusedRow = row;
					SelectGroupRow( row );
					break;
				case TimeLineArea.TopTier:
				case TimeLineArea.MiddleTier:
					if ( dropDownNavigator )
					{
						DropCalendar( true );
					}
					break;
			}
		}

		/// <summary>
		/// Raises the <see cref="E:System.Windows.Forms.Control.MouseUp"/> event.
		/// </summary>
		/// <param name="e">A <see cref="T:System.Windows.Forms.MouseEventArgs"/> that contains the event data.</param>
		protected override void OnMouseUp( MouseEventArgs e )
		{
			base.OnMouseUp( e );

			// base.OnMouseUp raises MouseUp first, so handlers still see mouseDownLocation and mouseIsDown as they were
			// during the press. Both are reset only afterwards.
			mouseDownLocation = Point.Empty;
			mouseIsDown = false; 
		} 

		private void DropCalendar( bool activate )
		{
			dropDownCalendar.ThemeEnabled = IsAreaThemed( ThemedArea.DropDownCalendar );
			dropDownCalendar.CurrentVisualStyle = GetVisualStyle(ThemedArea.DropDownCalendar);
			dropDownCalendar.FirstDayOfWeek = FirstDayOfWeek;
			// The calendar is no child of the TimeLine, so it takes its font here; its first font
			// change lays it out.
			dropDownCalendar.Font = Font;

			Rectangle r = ClientRectangle;
			r.Width = 200;
			r.Location = PointToScreen( Cursor.Position );
			r.Location = Cursor.Position;
			// Any exception from setting dropDownCalendar.CurrentDate is discarded, so the drop-down still opens.
			try
			{
				dropDownCalendar.CurrentDate = firstDate;
			}
			catch
			{
			}

			calendarDropped = true;
			dropDownCalendar.Drop( r,
				this );

			Utilities.SetCapture( dropDownCalendar,
				activate );
			// CalendarDropDown is raised only after the calendar has been dropped and passed to
			// Utilities.SetCapture.
			OnCalendarDropDown( EventArgs.Empty );
		} 
		#endregion

		#region | Вscrolling |
		#endregion

		#region Public Methods

		/// <summary>
		/// Gets the <see cref="DateTime"/> object corresponding to the current position of the mouse pointer.
		/// </summary>
		/// <returns>The <see cref="DateTime"/> object corresponding to the current position of the mouse pointer, or 
		/// <see cref="DateTime.MinValue"/> if the mouse pointer does not lay on the TimeLine's control display area.</returns>
		public DateTime GetDateTimeAt()
		{
			// Cursor.Position is in screen coordinates; PointToClient converts it to the client
			// coordinates the overloads test.
			Point p = Cursor.Position;
			p = PointToClient( p );

			return GetDateTimeAt( p );
		}

		/// <summary>
		/// Gets the <see cref="DateTime"/> object at the specified screen coordinates.
		/// </summary>
		/// <param name="pt">A <see cref="Point"/> containing the coordinates where the <see cref="DateTime"/> object is to be retrieved.</param>
		/// <returns>The <see cref="DateTime"/> object at the specified coordinates, or <see cref="DateTime.MinValue"/> if the 
		/// pointer coordinates does not lay on the TimeLine's control display area.</returns>
		public DateTime GetDateTimeAt( Point pt )
		{
			// pt is tested against ClientRectangle, so it is read in client coordinates. Points
			// outside return DateTime.MinValue, which callers must check for.
			if ( !ClientRectangle.Contains( pt ) )
			{
				return DateTime.MinValue;
			}

			return GetDateTimeAt( pt.X, pt.Y );
		}

		/// <summary>
		/// Gets the <see cref="DateTime"/> object at the specified screen coordinates.
		/// </summary>
		/// <param name="x">A <see cref="Int32"/> value indicating the X screen coordinate.</param>
		/// <param name="y">A <see cref="Int32"/> value indicating the Y screen coordinate.</param>
		/// <returns>The <see cref="DateTime"/> object at the specified coordinates, or <see cref="DateTime.MinValue"/> if the 
		/// pointer coordinates does not lay on the TimeLine's control display area.</returns>
		public DateTime GetDateTimeAt( int x, int y )
		{
			if ( !ClientRectangle.Contains( x, y ) )
			{
				return DateTime.MinValue;
			}

			// Only x decides the date; y counts only for the bounds test.
			return GetDateTimeAtX( x );
		}

		/// <summary>
		/// Gets the <see cref="DateTime"/> object at the specified coordinates.
		/// </summary>
		/// <param name="x">A <see cref="Int32"/> value indicating the X screen coordinate.</param>
		/// <param name="y">A <see cref="Int32"/> value indicating the Y screen coordinate.</param>
		/// <param name="roundDate">A <see cref="bool"/> value indicating if the datetime object will snap to the bottom tier
		/// timeline scale default value.</param>
		/// <returns></returns>
		public DateTime GetDateTimeAt( int x, int y, bool roundDate )
		{
			if ( !ClientRectangle.Contains( x, y ) )
			{
				return DateTime.MinValue;
			}

			DateTime date = GetDateTimeAtX( x );
			if ( roundDate )
			{
				// Rounding is applied after GetDateTimeAtX(x), using BottomTier's Interval and Count.
				date = this.Floor(date, BottomTier.Interval, BottomTier.Count);
			}

			return date;
		}

		#endregion

		#region Internal Methods

		/// <summary>
		/// Maps a client x to a date. f is the offset of x from ClientRectangle.Left divided by intervalWidth,
		/// and the result is counted from firstDate. Only x is used; the public callers check bounds
		/// first.
		/// </summary>
		private DateTime GetDateTimeAtX( int x )
		{
			float f = x;

			f -= ClientRectangle.Left;
			if ( BottomTier.Interval == TimeLineInterval.Year )
			{
				// The Year scale shifts the offset by one pixel before dividing; the other
				// intervals use the raw offset.
				f += 1f;
			}

			DateTime result = firstDate;
			f /= intervalWidth;

			if ( BottomTier.Interval == TimeLineInterval.Year )
			{
				// (int)f truncates toward zero, so a negative offset gives a negative whole part
				// and a negative fraction.
				result = result.AddYears( ( int )f * BottomTier.Count );

                // For Year, the whole part of f times Count adds years, and the fraction times
                // Count is taken as a share of the days in the year reached.
                result = result.AddDays((double)((f - (int)f) * BottomTier.Count * CultureInfo.CurrentCulture.Calendar.GetDaysInYear(result.Year)));
			}
			else if ( BottomTier.Interval == TimeLineInterval.Month )
			{
				result = result.AddMonths( ( int )f * BottomTier.Count );

				// Example with Count 1 and f 1.5: one month is added, then half the days of the
				// month reached, so 15 days for a 30-day month. The day count comes from the month
				// after AddMonths, not from the starting month.
				float fraction = ( f - ( int )f ) * BottomTier.Count;

				result = result.AddDays( fraction * DateTime.DaysInMonth( result.Year, result.Month ) );
			}
			else
			{
				// Other intervals are linear with secondsPerInterval seconds per unit of f. For example, secondsPerInterval 3600
				// and f 2.25 add 8100 seconds.
				result = result.AddSeconds( secondsPerInterval * f );
			}

			return result;
		}

		/// <summary>
		/// Same unit arithmetic as GetDateTimeAtX(int), but counted from date, so units need not come from a
		/// pixel offset.
		/// </summary>
		private DateTime AddBottomTierUnits( DateTime date, float units )
		{ 
			if ( BottomTier.Interval == TimeLineInterval.Year )
			{
				date = date.AddYears( ( int )units * BottomTier.Count );

				date = date.AddDays( ( units - ( int )units ) * BottomTier.Count * CultureInfo.CurrentCulture.Calendar.GetDaysInYear( date.Year ) );
			}
			else if ( BottomTier.Interval == TimeLineInterval.Month )
			{
				date = date.AddMonths( ( int )units * BottomTier.Count );

				float fraction = ( units - ( int )units ) * BottomTier.Count;

				date = date.AddDays( fraction * DateTime.DaysInMonth( date.Year, date.Month ) );
			}
			else
			{
				date = date.AddSeconds( secondsPerInterval * units );
			}

			return date;
		}

		/// <summary>
		/// Gets the timelineitem control where the specified data object is bound to.
		/// </summary>
		/// <param name="dataRow">The object data-bound to the TimeLineItem.</param>
		/// <returns>The TimeLineItem object, or null if it does not exist.</returns>
		public TimeLineItem GetItem( object dataRow )
		{
			// While rowsCached is set, lookup throws InvalidOperationException instead of searching.
			if ( rowsCached )
			{
				throw new InvalidOperationException();
			}

			if ( dataRow == null )
			{
				return null;
			}

			foreach ( TimeLineItem item in layoutItems )
			{
				object boundRow = item.DataRow;
				// A DataRowView entry matches either the view itself or its underlying DataRow, so
				// callers may pass either. Other entries match through dataRow.Equals. The first
				// match wins.
				if ( boundRow is System.Data.DataRowView )
				{
					if ( boundRow.Equals( dataRow ) )
					{
						return item;
					}
					else if ( ( ( System.Data.DataRowView ) boundRow ).Row.Equals( dataRow ) )
					{
						return item;
					}
				}
				else
				{
					if ( dataRow.Equals( boundRow ) )
					{
						return item;
					}
				}
			}

			return null;
		} 

		#endregion

		#region Properties

		/// <summary>
		/// Gets the object representing the date range of the current selection.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[Browsable( false )]
		public DateRange SelectedRange
		{
			get
			{
				return selectedRange;
			}
			set
			{
				// Only Start and End are compared, so a value with the same bounds is ignored and
				// nothing repaints. On a change, only the BottomTier.Bounds area is invalidated.
				if ( selectedRange.Start != value.Start || selectedRange.End != value.End )
				{
					selectedRange = value;

					FocusZone = FocusZone.BottomTierScale;
					base.Invalidate( BottomTier.Bounds );
				}
			}
		}


		private int GetStepSeconds( bool previous )
		{
			return this.GetStepSeconds( selectedRange.Start, previous );
		}

		/// <summary>
		/// Returns a span in seconds for date. In the top and middle scale zones the tier's
		/// Interval is used without its Count. Any other zone defers to GetBottomTierStepSeconds, which applies
		/// BottomTier.Count. previous selects the year or month before date.
		/// </summary>
		private int GetStepSeconds( DateTime date, bool previous )
		{
			if ( focusZone == FocusZone.TopTierScale
				|| focusZone == FocusZone.MiddleTierScale )
			{
				TimeLineInterval interval = TopTier.Interval;
				if ( focusZone == FocusZone.MiddleTierScale )
				{
					interval = MiddleTier.Interval;
				}
				switch ( interval )
				{
					case TimeLineInterval.Year:
						if ( previous )
						{
							return CultureInfo.CurrentCulture.Calendar.GetDaysInYear( date.Year - 1 ) * 3600 * 24;
						}
						else
						{
							return CultureInfo.CurrentCulture.Calendar.GetDaysInYear( date.Year ) * 3600 * 24;
						}
					case TimeLineInterval.Month:
						if ( previous )
						{
							if ( date.Month == 1 )
							{
								return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth( date.Year - 1, 12 ) * 3600 * 24;
							}
							else
							{
                                return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth(date.Year, date.Month - 1) * (3600 * 24);
							}
						}
						else
						{
							return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth( date.Year, date.Month ) * 3600 * 24;
						}
					case TimeLineInterval.Week:
						return 3600 * 24 * 7;
					case TimeLineInterval.Day:
						return 3600 * 24;
					case TimeLineInterval.Hour:
						return 3600;
					case TimeLineInterval.Minute:
						return 60;
					default:
						return 1;
				}
			}
			else
			{
				return GetBottomTierStepSeconds( date, previous );
			}
		}

		private int GetBottomTierStepSeconds( DateTime date, bool previous )
		{
			if ( BottomTier.Interval == TimeLineInterval.Year )
			{
				if ( previous )
				{
					// The product is int arithmetic: 366 days is 31,622,400 seconds, so a Count
					// above 67 passes int.MaxValue and wraps in an unchecked context. For Month,
					// 31 days is 2,678,400 seconds, so the limit is a Count of 801.
					return CultureInfo.CurrentCulture.Calendar.GetDaysInYear( date.Year - 1 ) * 3600 * 24 * BottomTier.Count;
				}
				else
				{
					return CultureInfo.CurrentCulture.Calendar.GetDaysInYear( date.Year ) * 3600 * 24 * BottomTier.Count;
				}
			}
			else if ( BottomTier.Interval == TimeLineInterval.Month )
			{
				if ( previous )
				{
					if ( date.Month == 1 )
					{
						// January steps back to December of the previous year, so GetDaysInMonth
						// is never asked for month 0, which would throw
						// ArgumentOutOfRangeException.
						return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth( date.Year - 1, 12 ) * 3600 * 24 * BottomTier.Count;
					}
					return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth( date.Year, date.Month - 1 ) * 3600 * 24 * BottomTier.Count;
				}
				else
				{
					return CultureInfo.CurrentCulture.Calendar.GetDaysInMonth( date.Year, date.Month ) * 3600 * 24 * BottomTier.Count;
				}
			}
			else
			{
				// Intervals other than Year and Month return secondsPerInterval as is, whatever date and previous
				// are.
				return secondsPerInterval;
			}
		}

		private int GetSelectedRangeSeconds()
		{
			if ( selectedRange.Start != DateTime.MinValue )
			{
				// Seconds from Start to End of the selected range, truncated to int. The result is
				// 0 when Start is DateTime.MinValue. A span beyond about 68 years (2^31 seconds)
				// does not fit in int.
				return ( int ) selectedRange.End.Subtract( selectedRange.Start ).TotalSeconds;
			}

			return 0;
		}

		internal void SelectGroupRow( RowInfo row )
		{
			TimeLineGroupRow selectedGroup = selectedItems.FindGroupRow( row.Node.Item );
			if ( allowMultiSelect )
			{
				// ModifierKeys is compared with ==, so only Ctrl alone or Alt alone counts;
				// Ctrl+Shift falls through to single selection.
				if ( Control.ModifierKeys == Keys.Control || Control.ModifierKeys == Keys.Alt )
				{
					if ( selectedGroup != null )
					{
						selectedItems.Remove( selectedGroup );
						base.Invalidate();
						return;
					}

					foreach ( TimeLineGroupRow r in groupRows )
					{
						if ( r.Group.Index == row.GroupIndex )
						{
							// A group row qualifies when its Group.Index equals row.GroupIndex and
							// Utilities.CompareForGrouping reports its Value equal to row.Node.Item. Every such row is
							// passed to selectedItems.Add, so several can be added in one call.
							if ( Utilities.CompareForGrouping( r.Value, row.Node.Item, null, true ) == 0 )
							{
								r.ParentInfo = row;
								selectedItems.Add( r );
							}
						}
					}
					base.Invalidate();
					return;
				}
			}

			// When the row already has a group row in selectedItems, row.IsSelected is true and selectedItems holds exactly
			// one entry, the method returns without clearing selectedItems.
			if ( selectedGroup != null )
			{
				if ( row.IsSelected )
				{
					if ( selectedItems.Count == 1 )
					{
						return;
					}
				}
			}

			if ( selectedItems != null )
			{
				selectedItems.Clear();
			}

			foreach ( TimeLineGroupRow r in groupRows )
			{
				if ( r.Group.Index == row.GroupIndex )
				{
					if ( Utilities.CompareForGrouping( r.Value, row.Node.Item, null, true ) == 0 )
					{
						r.ParentInfo = row;
						selectedItems.Add( r );
					}
				}
			}
			base.Invalidate();
		}

		internal void SelectItem( TimeLineItem item )
		{
			if ( allowMultiSelect )
			{
				// Same modifier rule: Ctrl alone or Alt alone toggles item.Selected and leaves
				// other entries untouched.
				if ( Control.ModifierKeys == Keys.Control || Control.ModifierKeys == Keys.Alt )
				{
					item.Selected = !item.Selected;
					base.Invalidate();
					return;
				}
			}

			// With item selected and exactly one entry in selectedItems, the selection is kept as it is, and
			// InPlaceEditItem is set to item only when AllowEdit is true.
			if ( item.Selected )
			{
				if ( selectedItems.Count == 1 )
				{
					if ( AllowEdit )
					{
						InPlaceEditItem = item;
					}
					base.Invalidate();
					return;
				}
			}

			if ( selectedItems != null )
			{
				selectedItems.Clear();
			}
			// selectedItems is emptied before selectedItems.Add(item), so earlier entries are dropped.
			selectedItems.Add( item );
			base.Invalidate();
		} 

		#endregion

		#region | Вhelpers |

		protected override void OnDoubleClick( EventArgs e )
		{
			// When InPlaceEditItem is non-null, it is set to null before the row under the cursor is
			// hit-tested.
			if ( InPlaceEditItem != null )
			{
				InPlaceEditItem = null;
			}

			Point pt = PointToClient( Cursor.Position );
			RowInfo row = this.GetAreaAt( pt.X, pt.Y );

			if ( row != null )
			{
				if ( row.RowType == RowType.Group || row.GroupRow != null )
				{
					// Double-clicks inside row.GroupRowRectangle are ignored here; base.OnDoubleClick still runs
					// at the end.
					if ( !row.GroupRowRectangle.Contains( pt.X, pt.Y ) )
					{
						if ( row.GroupRow != null )
						{
							if ( AllowExpandRowHeader )
							{
								// The header starts GroupIndent times row.GroupIndex from the left. For
								// example, an indent of 20 and row.GroupIndex of 2 give Left + 40, and
								// only points strictly between that and that plus RowHeaderWidth
								// count.
								int left = ClientRectangle.Left + groupIndent * row.GroupIndex;
								if ( pt.X > left && pt.X < left + RowHeaderWidth )
								{
									row.GroupRow.Expanded = !row.GroupRow.Expanded;
									RebuildRows();
								}
							}
						}
						else
						{
							// FormatGroupRowList() and LayoutItems() run after the toggle and before the repaint.
							row.Node.Expanded = !row.Expanded;

							FormatGroupRowList();
							LayoutItems();
							base.Invalidate();
						}
					}
				}
			}

			// Raised after the toggle, so DoubleClick handlers see the new state.
			base.OnDoubleClick( e );
		}		
		#endregion

		#endregion

		#region | Public Methods |

		/// <summary>
		/// Determines if the TimeLine's property should be serialized at design-time.
		/// </summary>
		/// <returns>True if the property should be serialized, false otherwise.</returns>
		public bool ShouldSerializeBackColor()
		{
			// The designer pairs ShouldSerializeBackColor and ResetBackColor by name. Both must
			// use SystemColors.Window, or a reset value would still be serialized.
			return !this.BackColor.Equals( SystemColors.Window );
		}

		/// <summary>
		/// Force the TimeLine's BackColor property to be reset to it's default value.
		/// </summary>
		public void ResetBackColor()
		{
			this.BackColor = SystemColors.Window;
		}
		#endregion

		#region | Appearance |

		/// <summary>
		/// Gets or sets the background color for the TimeLine control.
		/// </summary>
		[Description( "The background color for the TimeLine control." )]
		public new Color BackColor
		{
			get
			{
				return base.BackColor;
			}
			set
			{
				base.BackColor = value;
			}
		}

		public override Cursor Cursor
		{
			get
			{
				// While resizingItem is set and dragType is not Move, SizeWE is returned without a hit test.
				// Otherwise the getter hit-tests the item under the cursor on every read.
				if ( resizingItem && dragType != ItemDragType.Move )
				{
					return Cursors.SizeWE;
				}
				else if ( allowItemDrag != AllowItemDrag.None )
				{
					Point pt = PointToClient( Cursor.Position );
					TimeLineItem item = this.GetItemAt( pt.X, pt.Y );

					if ( item != null )
					{
						Rectangle bounds = Utilities.ToRectangle(item.proposedLayoutRectangle);
						// Items narrower than 10 pixels are widened to 10 on the right. With
						// 5-pixel edge zones on both sides, every point of a 10-pixel item falls
						// in a resize zone, so such items show SizeWE rather than SizeAll when
						// resizing is allowed.
						if ( bounds.Width < 10 )
						{
							bounds.Width = 10;
						}

						if ( bounds.Contains( pt.X, pt.Y ) && ( allowItemDrag & AllowItemDrag.Resize ) != 0 )
						{
							if ( pt.X >= bounds.Right - 5 )
							{
								return Cursors.SizeWE;
							}
							else if ( pt.X <= bounds.X + 5 )
							{
								return Cursors.SizeWE;
							}
						}
						// SizeAll shows anywhere on the item outside the edge zones, or anywhere
						// at all when resizing is not allowed.
						if ( ( allowItemDrag & AllowItemDrag.Move ) != 0 )
						{
							return Cursors.SizeAll;
						}
					}
				}
				return base.Cursor;
			}
			set
			{
				base.Cursor = value;
			}
		}

		/// <summary>
		/// Gets or sets the mode used to expand the groups.
		/// </summary>
		[Category( "Groups & Filter" )]
		[DefaultValue( GroupMode.Expanded )]
		[Description( "Determines whether groups are collapsed or expanded." )]
		public GroupMode GroupMode
		{
			get
			{
				return defaultGroupMode;
			}
			set
			{
				if ( !Enum.IsDefined( typeof( GroupMode ), value ) )
				{
					throw new InvalidEnumArgumentException();
				}

				// Default passes IsDefined and is stored as Expanded. RebuildRowTree() runs only on an actual
				// change.
				if ( value == GroupMode.Default )
				{
					value = GroupMode.Expanded;
				}

				if ( defaultGroupMode != value )
				{
					defaultGroupMode = value;
					RebuildRowTree();
				}
			}
		}

		/// <summary>
		/// Gets or sets the how the backgroun image of the TimeLine is drawn.
		/// </summary>
		[Description( "Specifies how the background image of the TimeLine is drawn" )]
		[Category( "Appearance" )]
		[DefaultValue( BackgroundImageDrawMode.Stretch )]
		public BackgroundImageDrawMode BackgroundImageDrawMode
		{
			get
			{
				return backgroundImageDrawMode;
			}
			set
			{
				if ( !Enum.IsDefined( typeof( BackgroundImageDrawMode ), value ) )
				{
					throw new InvalidEnumArgumentException();
				}

				// Empty passes IsDefined, so it is rejected separately with
				// InvalidOperationException.
				if ( value == BackgroundImageDrawMode.Empty )
				{
					throw new InvalidOperationException( "?31,24,30,25,27,30,37;ߜݛۓی렊ꌛݡ륞녟렌몑箾뭛絖ꝍ렋렝뗞ퟩাힾߜػ黼翼齣ꚞ牣꿸柀簆ʐԖاத᳦⅞Ƞৼࡴᝄ萨ࡘᶚנػ㴼鸾ڒྨ쁘䖟፴ප敮ン䦲뜗響֥ࠩ⺟蚼ܝ蔦酤܊Ƥ⭨곓ቫɶ߉鯧⣩৔넊Փਚԓ㚽䵧䉒灢ⓐ▀ቖ䒂톹ﳅ䵁୵Ш쬦窌겄䵾ꦔ썎霃梜蔥䡴횘勽溳畒貑ਣ⹣༅聘厔࢛﬿ࡪ攅湸쯵ᄘݹ掳㌃ᴈގ଄Ֆߕߋɹ퓝Տ◽劈泞㲠뾃雡瘶෋翧䙔璵騬셛ใ෯峱਩붿侸쟐쵫쩵歹廪˂Ꭵ茰凳沷牣얳关ť峤ᅣᾰ蓹Ĝ폴՛ёࢨ⹺㛿폣氛舞࢚႑䴣℡骂Ԗޔᅴꩄ輇攀뾋ŝ뀖ぷƦ벳嘉玧痃䵧ⴂ梓苴몷磵拼⠞勺얤㕳摣ੵ튃ꓡ鲖끍啭ɑꌕ㡔攄◽ᥝ血絉絽㪾孷➜쀞⹹ֳ窪敁聍跱ਹ쁓燳洛ⰼ圐滄㪪籬᱉׾o๚鋞篭栠爽븨鋣ໞ䐆煻褲弝ΦѾ滴赽䆅皠꼾殿ጞ歶꿖絚欐⻂㮚훰Ή뜯枃ꢍ蓃몊藞麘籂ほ꬞蛠랅騛畛ging by simple or scaled" );
				}

				if ( value != backgroundImageDrawMode )
				{
					backgroundImageDrawMode = value;
					base.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines if the TimeLine's property should be serialized at design-time.
		/// </summary>
		/// <returns>True if the property should be serialized, false otherwise.</returns>
		public bool ShouldSerializeWorkStartTime()
		{
			// The 8:00 default must match ResetWorkStartTime. WorkStartTime and WorkEndTime are
			// never checked against each other.
			return !dayStart.Equals( new TimeSpan( 8, 0, 0 ) );
		}

		/// <summary>
		/// Force the TimeLine's WorkStartTime property to be reset to it's default value.
		/// </summary>
		public void ResetWorkStartTime()
		{
			this.WorkStartTime = new TimeSpan( 8, 0, 0 );
		}

		/// <summary>
		/// Gets or sets the start time of the day for the working hours.
		/// </summary>
		[Description( "Indicates the start time of the day for the working hours." )]
		[Localizable( true )]
		[Category( "Working Time" )]
		public TimeSpan WorkStartTime
		{
			get
			{
				return dayStart;
			}
			set
			{
				if ( dayStart != value )
				{
					dayStart = value;
					base.Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines if the TimeLine's property should be serialized at design-time.
		/// </summary>
		/// <returns>True if the property should be serialized, false otherwise.</returns>
		public bool ShouldSerializeWorkEndTime()
		{
			// The 17:00 default must match ResetWorkEndTime.
			return !dayEnd.Equals( new TimeSpan( 17, 0, 0 ) );
		}

		/// <summary>
		/// Force the TimeLine's WorkEndTime property to be reset to it's default value.
		/// </summary>
		public void ResetWorkEndTime()
		{
			this.WorkEndTime = new TimeSpan( 17, 0, 0 );
		}

		/// <summary>
		/// Gets or sets the end time of the day for the working hours.
		/// </summary>
		[Category( "Working Time" )]
		[Localizable( true )]
		[Description( "Indicates the end time of the day for the working hours." )]
		public TimeSpan WorkEndTime
		{
			get
			{
				return dayEnd;
			}
			set
			{
				if ( dayEnd != value )
				{
					dayEnd = value;
					base.Invalidate();
				}
			}
		} 

		/// <summary>
		/// Gets or sets the days of the work week.
		/// </summary>
		[Editor( typeof( FlagsEnumEditor ), typeof( System.Drawing.Design.UITypeEditor ) )]
		[DefaultValue( DayOfWeek.Monday | DayOfWeek.Tuesday | DayOfWeek.Wednesday | DayOfWeek.Thursday | DayOfWeek.Friday )]
		[Description( "Indicates the working days of the week" )]
		[TypeConverter( typeof( FlagsEnumConverter ) )]
		[Category( "Working Time" )]
		[Localizable( true )]
		public DayOfWeek WorkWeek
		{
			get
			{
				return workWeekStart;
			}
			set
			{
				if ( workWeekStart != value )
				{
					// Empty is rejected with ArgumentException, but the check runs only when value
					// differs from workWeekStart. The default combines Monday to Friday as flags.
					if ( value == DayOfWeek.Empty )
					{
						throw new ArgumentException();
					}

					workWeekStart = value;
					base.Invalidate();
				}
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the selected TimeLine's items.
		/// </summary>
		[Category( "Appearance" )]
		[Description( "The TimeLineFormatStyle object used to draw the selected items in the TimeLine." )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		public TimeLineFormatStyle SelectedFormatStyle
		{
			get
			{
				return selectedFormatStyle;
			}
		}

		/// <summary>
		/// Force the TimeLine's ShouldSerializeSelectedFormatStyle property to determine if should be serialized.
		/// The property will be serialized if any of it's subproperties should be serialized.
		/// </summary>
		/// <returns>A boolean value indicating if the property value should be serialized.</returns>
		public bool ShouldSerializeSelectedFormatStyle()
		{
			return selectedFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the TimeLine's SelectedFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetSelectedFormatStyle()
		{
			// Reset and repaint happen only when the style reports settings that differ from its
			// defaults.
			if ( selectedFormatStyle.ShouldSerialize() )
			{
				selectedFormatStyle.Reset();
				base.Invalidate();
			}
		}

		/// <summary>
		/// Gets or sets a value indicating how the selection will be displayed when the control loses focus.
		/// </summary>
		[DefaultValue( Janus.Windows.TimeLine.HideSelection.HighlightInactive )]
		[Category( "Appearance" )]
		[Description( "Indicates the way the selected item in the control is highlighted when the control loses focus" )]
		public HideSelection HideSelection
		{
			get
			{
				return hideSelection;
			}
			set
			{
				if ( hideSelection != value )
				{
					hideSelection = value;
					base.Invalidate();
				}
			}
		}

		/// <summary>
		/// Gets the format settins used to draw the selected items when the TimeLine control doesn't have focus.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Category( "Appearance" )]
		[Description( "The TimeLineFormatStyle object used to draw the selected items in the TimeLine when the control does not have the focus." )]
		public TimeLineFormatStyle SelectedInactiveFormatStyle
		{
			get
			{
				return selectedInactiveFormatStyle;
			}
		}

		/// <summary>
		/// Force the TimeLine's ShouldSerializeSelectedInactiveFormatStyle property to determine if should be serialized.
		/// The property will be serialized if any of it's subproperties should be serialized.
		/// </summary>
		/// <returns>A boolean value indicating if the property value should be serialized.</returns>
		public bool ShouldSerializeSelectedInactiveFormatStyle()
		{
			return selectedInactiveFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the TimeLine's SelectedInactiveFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetSelectedInactiveFormatStyle()
		{
			if ( selectedInactiveFormatStyle.ShouldSerialize() )
			{
				selectedInactiveFormatStyle.Reset();
				base.Invalidate();
			}
		}

		/// <summary>
		/// Gets the format settins used to draw the selected TimeLine's items.
		/// </summary>
		[Category( "Appearance" )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Description( "The TimeLineFormatStyle object used to draw the items objects in the TimeLine control." )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		public TimeLineFormatStyle ItemsFormatStyle
		{
			get
			{
				return itemFormatStyle;
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the TimeLine background.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Category( "Appearance" )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Description( "The TimeLineFormatStyle object used to draw the background of the TimeLine control." )]
		public TimeLineFormatStyle BackgroundFormatStyle
		{
			get
			{
				return this.timeLineFormatStyle;
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the working time of the TimeLine control.
		/// </summary>
		[Category( "Working Time" )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Description( "The TimeLineFormatStyle object used to draw the background of the working time in the TimeLine control." )]
		public TimeLineFormatStyle WorkingTimeFormatStyle
		{
			get
			{
				return workingTimeFormatStyle;
			}
		}

		/// <summary>
		/// Shares a value that indicates whether the TimeLine's control default properties have
		/// changed and should be persisted.
		/// </summary>
		/// <returns>True if any of the subproperties has changed, false otherwise.</returns>
		public bool ShouldSerializeItemsFormatStyle()
		{
			return this.itemFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the TimeLine control's ItemFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetItemsFormatStyle()
		{
			if ( this.itemFormatStyle.ShouldSerialize() )
			{
				this.itemFormatStyle.Reset();
				base.Invalidate();
			}
		}

		#endregion

		#region | Timescale |
		
		/// <summary>
		/// Gets the timescale representing the top tier of the TimeLine control.
		/// </summary>
		[Description( "The TimeScale object containing the properties for the top tier in the TimeLine control." )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Category( "TimeLine Items" )]
		public Timescale TopTier
		{
			get
			{
				return topTier;
			}
		}

		/// <summary>
		/// Gets the timescale representing the middle tier of the TimeLine control.
		/// </summary>
		[Category("Timescale")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		[Description("The TimeScale object containing the properties for the middle tier in the TimeLine control.")]
		public Timescale MiddleTier
		{
			get
			{
				return middleTier;
			}
		}

		/// <summary>
		/// Gets the timescale representing the bottom tier of the TimeLine control.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Category( "Timescale" )]
		[Description( "The TimeScale object containing the properties for the bottom tier in the TimeLine control." )]
		public Timescale BottomTier
		{
			get
			{
				return bottomTier;
			}
		}

		/// <summary>
		/// Gets or sets the value that indicates how many timescale tiers will be displayed on the TimeLine.
		/// </summary>
		[DefaultValue( TimescaleTiers.TwoTiers )]
		[Description( "Determines how many timescale tiers will be displayed in the TimeLine control." )]
		[Category( "Timescale" )]
		public TimescaleTiers TimescaleTiers
		{
			get
			{
				return timescaleTiers;
			}
			set
			{
				if ( timescaleTiers != value )
				{
					// ValidateTimescales(value) decides which tier counts are accepted. A rejected value throws
					// ArgumentException and timescaleTiers keeps its value. InvalidateLayout() runs only after timescaleTiers is
					// updated.
					if ( ValidateTimescales( value ) )
					{
						timescaleTiers = value;
						InvalidateLayout();
					}
					else
					{
						throw new ArgumentException( "\x01\x1a\x0e\x00\x05\x02\x00\x05\x02\x19\x0e\x0b\x05\x02\x19\x0e" +
							"\x02\x08\x00\x0b\x05\x19\x0e\x0c\x05\x02\x11\x00\x05\x19\x0e\x02\x05\x02\x19\x0e\x02\x08\x00" +
							"\x0b\x05\x02\x19\x0e\x00\x0c\x05\x05\x19\x0e\x0c\x00\x11\x17\x02\x19\x0e\x11\x00\x06\x00\x11" +
							"\x05\x02\x0e\x17\x05\x02\x19\x0e\x02\x08\x00\x0b\x05\x0c\x0e\x02\x0e\x08\x19\x02\x17\x11\x05" +
							"\x02\x0e\x11\x06\x02\x06" );
					}
				}
			}
		}

		#endregion

		#region | Themed Areas Format Style |

		/// <summary>
		/// Gets the format setting used to draw the bottom tier scale of the TimeLine.
		/// </summary>
		[Category( "Appearance" )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Description( "The TimeLineFormatStyle object used to draw the bottom tier scale of the TimeLine control." )]
		public TimeLineFormatStyle LowerScaleTierFormatStyle
		{
			get
			{
				return lowerScaleTierFormatStyle;
			}
		}

		/// <summary>
		/// Gets the format setting used to draw the upper scale tiers of the TimeLine.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Description( "The TimeLineFormatStyle object used to draw the top and middle tiers tier scale of the TimeLine control." )]
		[Category( "Appearance" )]
		public TimeLineFormatStyle UpperScaleTiersFormatStyle
		{
			get
			{
				return upperScaleTiersFormatStyle;
			}
		}

		/// <summary>
		/// Indicates whether the LowerScaleTierFormatStyle property should be persisted.
		/// </summary>
		/// <returns>True if the property should be persisted, false otherwise.</returns>
		public bool ShouldSerializeLowerScaleTierFormatStyle()
		{
			return lowerScaleTierFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the LowerScaleTierFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetLowerScaleTierFormatStyle()
		{
			if ( lowerScaleTierFormatStyle.ShouldSerialize() )
			{
				lowerScaleTierFormatStyle.Reset();
			}
		}

		/// <summary>
		/// Indicates whether the UpperScaleTierFormatStyle property should be persisted.
		/// </summary>
		/// <returns>True if the property should be persisted, false otherwise.</returns>
		public bool ShouldSerializeUpperScaleTiersFormatStyle()
		{
			return upperScaleTiersFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the UpperScaleTierFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetUpperScaleTiersFormatStyle()
		{
			if ( upperScaleTiersFormatStyle.ShouldSerialize() )
			{
				upperScaleTiersFormatStyle.Reset();
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the items duration bar.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Description( "The TimeLineFormatStyle object that will be applied to the duration bar of the items." )]
		[Category( "Appearance" )]
		public TimeLineFormatStyle ItemsBarFormatStyle
		{
			get
			{
				return itemsBarFormatStyle;
			}
		}

		/// <summary>
		/// Indicates whether the ItemsBarFormatStyle property should be persisted.
		/// </summary>
		/// <returns>True if the property should be persisted, false otherwise.</returns>
		public bool ShouldSerializeItemsBarFormatStyle()
		{
			return itemsBarFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the ItemsBarFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetItemsBarFormatStyle()
		{
			if ( itemsBarFormatStyle.ShouldSerialize() )
			{
				itemsBarFormatStyle.Reset();
				base.Invalidate();
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the row headers.
		/// </summary>
		[Description( "The TimeLineFormatStyle object used to draw the row headers." )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[TypeConverter( typeof( System.ComponentModel.ExpandableObjectConverter ) )]
		[Category( "Appearance" )]
		public TimeLineFormatStyle RowHeadersFormatStyle
		{
			get
			{
				return rowHeadersFormatStyle;
			}
		}

		/// <summary>
		/// Gets the format settings used to draw the groups rows.
		/// </summary>
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		[Category( "Appearance" )]
		[Description( "Format setting used to draw group header rows." )]
		public TimeLineFormatStyle GroupRowsFormatStyle
		{
			get
			{
				return groupRowFormatStyle;
			}
		}

		/// <summary>
		/// Indicates whether the GroupRowsFormatStyle property should be persisted.
		/// </summary>
		/// <returns>True if the property should be persisted, false otherwise.</returns>
		public bool ShouldSerializeGroupRowsFormatStyle() {
			return groupRowFormatStyle.ShouldSerialize();
		}

		/// <summary>
		/// Force the GroupRowsFormatStyle property to reset to it's default value.
		/// </summary>
		public void ResetGroupRowsFormatStyle()
		{
			if ( this.ShouldSerializeGroupRowsFormatStyle() )
			{
				this.groupRowFormatStyle.Reset();
				base.Invalidate();
			}
		}

		#endregion

		#region Other Appearance Methods

		/// <summary>
		/// Gets or sets the distance, in pixels, to indent group levels.
		/// </summary>
		[DefaultValue( 20 )]
		[Description( "The distance, in pixels, to indent group levels." )]
		[Category( "Groups & Filter" )]
		public int GroupIndent
		{
			get
			{
				return groupIndent;
			}
			set
			{
				if ( groupIndent != value )
				{
					// Values under 14 throw ArgumentOutOfRangeException. groupIndent also sets the
					// row-header hit range in OnDoubleClick.
					if ( value < 14 )
					{
						throw new ArgumentOutOfRangeException( "\x0b\x05\x16\x0e\x13\x02\x05\x17\x0e\x13\x00\x16\x00\x0b\x19\x02\x0e\x13\x00\x16" +
							"\x00\x17\x00\x02\x13\x00\x11\x0e\x02\x16\x05\x0e\x16\x00\x11\x0c\x02\x14\x00\x17\x0e\x19\x15\x02\x16\x05\x0e\x16\x00\x11\x0c\x02\x17\x0e" + "\x02\x19\x15\x02\x14\x05\x09\x06" );
					}
					groupIndent = value;
					base.Invalidate();
				}
			}
		}

		internal bool IsAreaThemed( ThemedArea area )
		{
			// Any bit shared between area and ThemedAreas counts, but only while isThemed is set.
			if ( isThemed && ( ThemedAreas & area ) != 0 )
			{
				return true;
			}

			return false;
		}

		/// <summary>
		/// Gets or sets the appearance of the headers in the TimeLine control.
		/// </summary>
		[DefaultValue( Appearance.Light3D )]
		[Category( "Appearance" )]
		[Description( "Determines the appearance of the headers in the TimeLine" )]
		public Appearance HeaderAppearance
		{
			get
			{
				return this.appearance;
			}
			set
			{
				// IsDefined catches undefined numbers cast to Appearance. Assigning the current
				// value skips the repaint.
				if ( !Enum.IsDefined( typeof( Appearance ), value ) )
				{
					throw new InvalidEnumArgumentException();
				}

				if ( this.appearance != value )
				{
					this.appearance = value;
					base.Invalidate();
				}
			}
		}

		/// <summary>
		/// Gets or sets the value that indicates how the TimeLineItem objects will be displayed.
		/// </summary>
		[Category( "TimeLine Items" )]
		[DefaultValue( ItemsLineStyle.None )]
		[Description( "Specifies the border style for the TimeLineItem objects." )]
		public ItemsLineStyle ItemsLineStyle
		{
			get
			{
				return itemsLineStyle;
			}
			set
			{
				if ( !Enum.IsDefined( typeof( ItemsLineStyle ), value ) )
				{
					throw new InvalidEnumArgumentException();
				}

				if ( itemsLineStyle != value )
				{
					itemsLineStyle = value;
					base.Invalidate();
				}
			}
		}

		#endregion
	}
}
