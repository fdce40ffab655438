/*
 * Gives the package name from the package properties, and shows an exception's message in an error
 * box titled with that name.
 */
using System;
using System.Windows.Forms;

namespace Package.SimpleDBInstDemo
{
	internal class PackageUtils
	{
		public static string GetPackageName()
		{
			return PackageResourceManager.GetPackageProperty("PACKAGE_NAME");
		}

		public static void ShowMsg(Exception ex)
		{
			MessageBox.Show(ex.Message, GetPackageName(), MessageBoxButtons.OK, MessageBoxIcon.Error);
		}
	}
}
