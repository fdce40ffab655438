using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// The licence check the Schedule's and its Calendar's constructors make (ValidateLicense). No
	/// key is known here, so none validates: the control runs unregistered, after the notice of
	/// unlicensed use has been shown once.
	/// </summary>
	public class ScheduleLicenseProvider : LicenseProvider
	{
		private static bool noticeShown;

		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			if (!noticeShown)
			{
				noticeShown = true;
				ShowNotice("This application is using an unlicensed copy of " + type.Name + ".");
			}
			return new ScheduleLicense(type);
		}

		private static void ShowNotice(string text)
		{
			Form notice = new Form();
			notice.Text = typeof(ScheduleLicenseProvider).Assembly.GetName().Name;
			notice.FormBorderStyle = FormBorderStyle.FixedToolWindow;
			notice.StartPosition = FormStartPosition.CenterScreen;
			notice.ShowInTaskbar = false;
			notice.TopMost = true;
			notice.ClientSize = new Size(360, 90);
			Label label = new Label();
			label.Text = text;
			label.Dock = DockStyle.Fill;
			label.TextAlign = ContentAlignment.MiddleCenter;
			notice.Controls.Add(label);
			notice.Show();
		}

		internal enum LicenseType
		{
			Unregistered
		}

		/// <summary>The licence granted: an unregistered one, with no key.</summary>
		internal class ScheduleLicense : License
		{
			private readonly Type type;

			internal ScheduleLicense(Type type)
			{
				this.type = type;
			}

			internal LicenseType GetLicenseType()
			{
				return LicenseType.Unregistered;
			}

			public override string LicenseKey
			{
				get { return ""; }
			}

			public override void Dispose()
			{
			}
		}
	}

	/// <summary>
	/// The licence contexts the Schedule and its Calendar put in place while they are validated;
	/// they hold no saved keys.
	/// </summary>
	internal class ScheduleLicenseContext : LicenseContext
	{
		public override LicenseUsageMode UsageMode
		{
			get { return LicenseUsageMode.Runtime; }
		}

		public override string GetSavedLicenseKey(Type type, Assembly resourceAssembly)
		{
			return null;
		}
	}

	internal class ScheduleDesignTimeLicenseContext : ScheduleLicenseContext
	{
		public override LicenseUsageMode UsageMode
		{
			get { return LicenseUsageMode.Designtime; }
		}
	}
}
