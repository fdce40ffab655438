/*
 * Provides a small arrow control over a Schedule. When the mouse is released on it, it either
 * switches the schedule to day view at its stored date or passes that date to the schedule's
 * Assistant method, depending on its mode. Direction and mode are fixed at construction, and
 * Direction and SetDirection repaint when the arrow direction changes. The constructor turns on
 * user painting and double buffering, and mouse releases are ignored entirely while HotTracking is
 * true.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Resources;

namespace Janus.Windows.Schedule
{
    internal class HiddenAppointmentsButton : Control
    {
        internal HiddenAppointmentMode mode;
        internal DateTime date;
        internal Schedule schedule;
        private Container components = null;
        /// <summary>
        /// The sign picks the arrow: negative for earlier hidden appointments, positive for later
        /// ones. It is -1 unless the constructor passes another value.
        /// </summary>
        private int direction = -1;
        private bool m_HotTracking = false;

        /// <summary>Points the arrow at the earlier (negative) or later hidden appointments.</summary>
        internal void SetDirection(int direction)
        {
            this.direction = direction;
            this.Invalidate();
        }

        /// <summary>Shows or hides the arrow.</summary>
        internal void SetActive(bool active)
        {
            this.Visible = active;
        }

        /// <summary>
        /// Init method for drawing previous or next appointments arrows.
        /// </summary>
        internal HiddenAppointmentsButton(Schedule schedule, DateTime date, int direction, HiddenAppointmentMode mode)
        {
            this.schedule = schedule;
            this.date = date;
            this.direction = direction;
            this.mode = mode;
            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            SetStyle(ControlStyles.DoubleBuffer, true);
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

        #region Properties

        public int Direction
        {
            get { return this.direction; }
            set
            {
                if (this.direction != value)
                {
                    this.direction = value;
                    this.Invalidate();
                }
            }
        } 

        public bool HotTracking
        {
            get { return this.m_HotTracking; }
            set { this.m_HotTracking = value; }
        }

        #endregion

        #region Private methods

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            // While HotTracking is true, a release never navigates, whatever the mode.
            if (!this.HotTracking)
            {
                if (this.mode == HiddenAppointmentMode.Default)
                {
                    // Only Default mode checks that the release happened inside the button. Any
                    // other mode calls Assistant wherever the mouse was released, because a
                    // control that took the press can receive the release outside its bounds.
                    if (this.ClientRectangle.Contains(e.X, e.Y))
                    {
                        this.schedule.View = ScheduleView.DayView;
                        this.schedule.Date = this.date;
                    }
                }
                else
                {
                    this.schedule.Assistant(this.date);
                }
            }
        }

        private void InitializeComponent()
        {
            this.components = new Container();
        }

        #endregion

    }
}
