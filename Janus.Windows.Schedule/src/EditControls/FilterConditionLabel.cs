/*
 * Draws one filter condition, or a range between a start and an end condition, inside a border.
 * With no start, it shows centred usage help. With only a start, it shows that text centred. With
 * both, it draws the start text top-left and, when the two differ, highlights its characters after
 * the prefix that both conditions' text share.
 */
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;
using Janus.Windows.Schedule;

namespace Janus.Windows.Schedule.EditControls
{
   internal class FilterConditionLabel : System.Windows.Forms.Control
   {
      public FilterConditionLabel()
      {
         // Double-buffered full repaint, with a redraw on every resize so the centred text stays
         // centred.
         SetStyle( ControlStyles.DoubleBuffer | ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true );
      }

      // The text both ends of the range start with.
      private static string CommonPrefix( string a, string b )
      {
         // Example: "abc" and "abx" stop at n = 2, giving "ab". If either string is empty, the
         // result is empty.
         int n = 0;
         while ( n < a.Length && n < b.Length && a[n] == b[n] ) n++;
         return a.Substring( 0, n );
      }

      private ScheduleFilterCondition _filterStart;
      private ScheduleFilterCondition _filterEnd;

      public ScheduleFilterCondition FilterStart
      {
         get
         {
            return _filterStart;
         }
         set
         {
            _filterStart = value;
            // Both setters invalidate, so a new condition appears on the next paint.
            Invalidate();
         }
      }

      public ScheduleFilterCondition FilterEnd
      {
         get
         {
            return _filterEnd;
         }
         set
         {
            _filterEnd = value;
            Invalidate();
         }
      }

      protected override void OnPaint( PaintEventArgs e )
      {
         base.OnPaint( e );

         Brush brush = new SolidBrush( this.BackColor );
         e.Graphics.FillRectangle( brush, ClientRectangle );
         brush.Dispose();

         Rectangle bounds = ClientRectangle;
         // The border sits 4 pixels in from the left and right edges. The text area is then shrunk
         // by 4 more pixels on every side.
         bounds.Inflate( -4, 0 );

         // Paint border

         Utilities.DrawBorder( e.Graphics, SystemPens.ControlDark, bounds );

         bounds.Inflate( -4, -4 );

         brush = null;

         if ( _filterStart != null )
         {
            string text = _filterStart.ToString();

            if ( _filterEnd == null )
            {
               StringFormat format = new StringFormat();
               format.LineAlignment = StringAlignment.Center;
               format.Alignment = StringAlignment.Center;

               brush = new SolidBrush( this.ForeColor );

               e.Graphics.DrawString( text, this.Font, brush, bounds, format );

               brush.Dispose();

               return;
            }
            else
            {
               RectangleF layout = new RectangleF( bounds.Left, bounds.Top, bounds.Width, bounds.Height );

               StringFormat format = new StringFormat();

               brush = new SolidBrush( this.ForeColor );

               e.Graphics.DrawString( _filterStart.ToString(), this.Font, brush, layout, format );
               brush.Dispose();

               if ( _filterEnd != _filterStart )
               {
                  bool tex = false;
                  string prefix = CommonPrefix( _filterStart.ToString(), _filterEnd.ToString() );
                  string wild = _filterEnd.ToString();
                  // The measured range starts just after the shared prefix and is as long as the
                  // end condition's text.
                  format.SetMeasurableCharacterRanges( new CharacterRange[] { new CharacterRange( prefix.Length, wild.Length ) } );

                  Region[] regions = e.Graphics.MeasureCharacterRanges( text, this.Font, layout, format );
                  format.Dispose();

                  e.Graphics.FillRegion( SystemBrushes.Highlight, regions[0] );

                  // Clipping to the measured region makes the second DrawString repaint only the
                  // highlighted characters, in HighlightText over the fill.
                  e.Graphics.Clip = regions[0];

                  e.Graphics.DrawString( text, this.Font, SystemBrushes.HighlightText, layout, format );

                  // A new Region is unbounded, so later drawing is no longer clipped.
                  e.Graphics.Clip = new Region();

                  brush.Dispose();
               }
            }
         }
         else
         {
            StringFormat format = new StringFormat();
            format.LineAlignment = StringAlignment.Center;
            format.Alignment = StringAlignment.Center;

            string text = "Use 'Add' and 'Delete' to manage the list of conditions. Click twice for editing a condition.";

            brush = new SolidBrush( this.ForeColor );

            e.Graphics.DrawString( text, this.Font, brush, bounds, format );

            brush.Dispose();
         }
      }
   }
}
