using System;
using System.ComponentModel;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The licence check ButtonBar's constructor makes (ValidateLicense). No key is known here, so
	/// none validates: at design time no licence is granted, and at run time the bar runs
	/// unregistered after the invalid-use notice has been shown once.
	/// </summary>
	public class ButtonBarLicenseProvider : LicenseProvider
	{
		private static bool licenseMessageShown;

		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
			if (context.UsageMode == LicenseUsageMode.Designtime)
			{
				if (allowExceptions)
					throw new LicenseException(type, instance, "Invalid use: please check your license agreement. A valid license was required to create an instance of the '" + type.FullName + "' class for designtime use.");
				return null;
			}
			if (!licenseMessageShown)
			{
				licenseMessageShown = true;
				new MessageForm().ShowMessage("Invalid use: please check your license agreement\nInvalid use of " + type.Name);
			}
			return new aa(type);
		}

		/// <summary>
		/// The licence granted at run time: an unregistered one, with no key.
		/// </summary>
		internal class aa : License
		{
			private readonly Type type;

			internal aa(Type type)
			{
				this.type = type;
			}

			internal ab a()
			{
				return new ab(false);
			}

			public override string LicenseKey
			{
				get { return ""; }
			}

			public override void Dispose()
			{
			}
		}

		/// <summary>
		/// What a licence says of itself.
		/// </summary>
		internal class ab
		{
			internal readonly bool Registered;

			internal ab(bool registered)
			{
				Registered = registered;
			}
		}
	}

	/// <summary>
	/// The run-time licence context ValidateLicense puts in place while the bar is validated; it
	/// holds no saved keys.
	/// </summary>
	internal class JNSL : LicenseContext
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

	/// <summary>
	/// The window in which ButtonBarLicenseProvider tells of a missing licence; it shows the text
	/// with an OK button and does not hold up the program that made the control.
	/// </summary>
	internal class MessageForm : Form
	{
		internal void ShowMessage(string text)
		{
			Label label = new Label();
			label.Text = text;
			label.AutoSize = true;
			label.Location = new Point(12, 12);
			Button ok = new Button();
			ok.Text = "OK";
			ok.Click += delegate { this.Close(); };
			this.Text = "ButtonBar";
			this.FormBorderStyle = FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.AutoSize = true;
			this.AutoSizeMode = AutoSizeMode.GrowAndShrink;
			this.StartPosition = FormStartPosition.CenterScreen;
			this.Controls.Add(label);
			ok.Location = new Point(12, label.PreferredHeight + 24);
			this.Controls.Add(ok);
			this.AcceptButton = ok;
			this.Show();
		}
	}
}
