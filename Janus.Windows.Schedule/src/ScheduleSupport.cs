using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.IO;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	// Helpers the Schedule's painting and editing code names. The bitmaps the themed drawing asks for
	// are not in this project, so ScheduleResources hands back a small generated bitmap when an
	// embedded one is missing (the original constructor throws ArgumentException then).

	internal static class ScheduleConstants
	{
		internal const string BITMAP_SYSTEM = "Janus.Windows.Schedule.Build.System.bmp";
		internal const string BITMAP_HIGHLIGHTED = "Janus.Windows.Schedule.Build.Highlighted.bmp";
	}

	internal static class ScheduleResources
	{
		internal static Bitmap Bitmap(Type owner, string name)
		{
			try
			{
				Stream s = owner.Assembly.GetManifestResourceStream(name) ?? owner.Assembly.GetManifestResourceStream(owner, name);
				if (s != null)
					return new Bitmap(s);
			}
			catch (ArgumentException) { }
			Bitmap b = new Bitmap(8, 8);
			using (Graphics g = Graphics.FromImage(b))
				g.Clear(SystemColors.Control);
			return b;
		}
	}

	internal static class ScheduleUtility
	{
		internal static void PlayMessagingSound(Control owner)
		{
			try { System.Media.SystemSounds.Asterisk.Play(); }
			catch (Exception) { }
		}
	}

	internal static class FocusHelper
	{
		internal static void FocusControl(Control c)
		{
			if (c != null && c.CanFocus && !c.Focused)
				c.Focus();
		}
	}

	/// Outline/grid pen source for the themed grid lines (built from the Form1/Form1Mask bitmaps).
	internal class ImageMatrix
	{
		private readonly Color color;
		internal ImageMatrix(Bitmap image, Bitmap mask, bool xpSupported)
		{
			this.color = image != null && image.Width > 0 ? image.GetPixel(image.Width / 2, image.Height / 2) : SystemColors.ControlDark;
			if (this.color.A == 0 || this.color.ToArgb() == SystemColors.Control.ToArgb())
				this.color = SystemColors.ControlDark;
		}
		internal Pen ToGradientPen() { return new Pen(this.color); }
	}

	/// Bitmaps used for the caption's resize grip and glow.
	internal class UIEffects
	{
		internal Bitmap ResizePattern;
		internal Bitmap GlowPattern;
		internal Color ForeColor;
		internal UIEffects(Bitmap resizePattern, Bitmap glowPattern, Color foreColor)
		{
			this.ResizePattern = resizePattern;
			this.GlowPattern = glowPattern;
			this.ForeColor = foreColor;
		}
	}

	/// Colours and brushes of the themed separators (time navigator and day separators).
	internal class VisualStyleThemeHelper
	{
		internal Color partSeparatorStartColor = Color.FromArgb(227, 239, 255);
		internal Color partSeparatorEndColor = Color.FromArgb(123, 164, 224);
		internal Color daySeparatorColor = Color.FromArgb(101, 147, 207);
		internal VisualStyleThemeHelper(Bitmap normal, Bitmap highlighted, bool forceTheme) { }
		internal Brush GetPartSeparatorBrush(Rectangle rc, int angle)
		{
			if (rc.Width <= 0 || rc.Height <= 0) return null;
			return new LinearGradientBrush(rc, SystemColors.ControlLightLight, SystemColors.Control, angle);
		}
		internal Brush GetDaySeparatorBrush(Rectangle rc) { return new SolidBrush(SystemColors.ControlDark); }
		internal void ReleaseResources() { }
	}

	/// Value of a scroll bar as the Schedule sees it.
	internal class ScheduleScrollInfo
	{
		private readonly ScheduleScrollBar bar;
		internal ScheduleScrollInfo(ScheduleScrollBar bar) { this.bar = bar; }
		internal int GetValue() { return this.bar != null ? this.bar.Value : 0; }
		internal void SetValue(int value)
		{
			if (this.bar == null) return;
			this.bar.Value = Math.Max(this.bar.Minimum, Math.Min(this.bar.Maximum, value));
		}
	}

	/// First occurrence of a recurrence pattern (the appointment copy for that date).
	internal class RecurrencePatternOccurrenceEnumerator
	{
		private readonly RecurrencePattern pattern;
		internal RecurrencePatternOccurrenceEnumerator(RecurrencePattern pattern) { this.pattern = pattern; }
		internal ScheduleAppointment GetCurrent()
		{
			if (this.pattern == null) return null;
			DateTime start = this.pattern.PatternStartDate.Date;
			ScheduleAppointment[] found = this.pattern.GetOccurrences(new DateRange(start, start.AddYears(5)));
			return found != null && found.Length > 0 ? found[0] : null;
		}
	}

	/// An entry of the image index list in the designer.
	internal class ListEntry
	{
		internal object Object;
		internal string Text;
		internal ListEntry(object value, string text) { this.Object = value; this.Text = text; }
		public override string ToString() { return this.Text; }
	}
}

namespace Janus.Windows.Schedule.Design
{
	/// An entry of the collection editor's list.
	internal class ItemObject
	{
		internal object Object;
		internal string Name;
		internal ItemObject(object value, string name) { this.Object = value; this.Name = name; }
		public override string ToString() { return this.Name; }
	}

	/// The designer's "sort" tab: the Schedule has no sort settings of its own, so the tab only says so.
	internal class SortingTab : UserControl, IDesignerTab
	{
		private Schedule schedule;
		public SortingTab()
		{
			Label l = new Label();
			l.Text = "Appointments are shown in start-time order.";
			l.Dock = DockStyle.Fill;
			this.Controls.Add(l);
		}
		Schedule IDesignerTab.Schedule { get { return this.schedule; } set { this.schedule = value; } }
		bool IDesignerTab.CommitChanges() { return true; }
		void IDesignerTab.Unload() { }
		event EventHandler IDesignerTab.SelectTab { add { } remove { } }
	}

	/// The designer's wizard verb: opens the property editor on the Schedule.
	internal class ScheduleWizard
	{
		internal void Execute(Schedule schedule)
		{
			using (Form f = new Form())
			{
				PropertyGrid grid = new PropertyGrid();
				grid.Dock = DockStyle.Fill;
				grid.SelectedObject = schedule;
				f.Text = "Schedule";
				f.Controls.Add(grid);
				f.ShowDialog();
			}
		}
	}
}
