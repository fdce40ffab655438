using System;
using System.Windows.Forms;

namespace Package.SimpleDBInstDemo
{
	internal class Program
	{
		/// <summary>
		/// Shows Run Package, then installs. /quiet installs without windows and reports on the
		/// console; /server:, /port:, /user: or /username: (SQL Server authentication), /password:
		/// and /database: fill in the dialog or the quiet run; /makedatabase makes the database (as
		/// SRNetworkSetup asks for it).
		/// </summary>
		[STAThread]
		static int Main(string[] args)
		{
			PackageExecutor packageExecutor = new PackageExecutor();
			bool quiet = false;
			string port = null;
			foreach (string arg in args)
			{
				int i = arg.IndexOf(':');
				string value = i < 0 ? string.Empty : arg.Substring(i + 1);
				switch ((i < 0 ? arg : arg.Substring(0, i)).TrimStart('/', '-').ToLower())
				{
					case "server": packageExecutor.ServerName = value; break;
					case "port": port = value; break;
					case "user":
					case "username": packageExecutor.UserName = value; packageExecutor.IntegratedSecurity = false; break;
					case "password": packageExecutor.Password = value; break;
					case "database": packageExecutor.DatabaseName = value; break;
					case "makedatabase": packageExecutor.MakeDatabase = true; break;
					case "quiet": quiet = true; break;
				}
			}
			if (port != null)
				packageExecutor.ServerName += "," + port;
			packageExecutor.Quiet = quiet;

			if (!quiet)
			{
				Application.EnableVisualStyles();
				using (FormSelectDatabase form = new FormSelectDatabase(packageExecutor))
				{
					if (form.ShowDialog() != DialogResult.OK)
						return 1;
				}
				packageExecutor.Status += delegate(object sender, ProgressStatusEventArgs e) { Console.WriteLine(e.Message); };
			}
			try
			{
				packageExecutor.Execute();
			}
			catch (Exception x)
			{
				if (quiet)
					Console.Error.WriteLine(x.Message);
				else
					PackageUtils.ShowMsg(x);
				return 1;
			}
			if (!quiet)
				MessageBox.Show(string.Format("Database '{0}' is installed.", packageExecutor.DatabaseName), PackageUtils.GetPackageName());
			return 0;
		}
	}
}
