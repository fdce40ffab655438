/*
 * Checks the installer end to end. Each test starts the built executable under mono with /quiet
 * and a SQL Server login, then reads the created database back over its own connection. The first
 * test compares the columns of installed tables and a view with the DataColumn names that typed
 * DataSet sources declare. The second installs twice under one name and expects the second run to
 * fail without harming the first database.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Text.RegularExpressions;
using Xunit;

namespace Package.SimpleDBInstDemo.Tests
{
	/// <summary>
	/// Runs the installer quietly against the SQL Server stand-in that stubs/setup-test-services.sh starts
	/// (port in SQLSTUB_PORT) and reads back what it made.
	/// </summary>
	public class InstallTests
	{
		/// <summary>
		/// Without SQLSTUB_PORT, the default SQL Server port 1433 is used.
		/// </summary>
		static readonly string Port = Environment.GetEnvironmentVariable("SQLSTUB_PORT") ?? "1433";

		static int RunInstaller(string database, out string output)
		{
			string exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Package.SimpleDBInstDemo.exe");
			ProcessStartInfo start = new ProcessStartInfo("mono",
				string.Format("\"{0}\" /quiet /server:127.0.0.1 /port:{1} /user:sa /password:sa /database:{2}", exe, Port, database));
			start.UseShellExecute = false;
			start.RedirectStandardOutput = true;
			start.RedirectStandardError = true;
			using (Process process = Process.Start(start))
			{
				// Both streams go into one string, which the tests print when an assertion fails.
				output = process.StandardOutput.ReadToEnd() + process.StandardError.ReadToEnd();
				process.WaitForExit();
				return process.ExitCode;
			}
		}

		static HashSet<string> ColumnsOf(string database, string table)
		{
			// Names are compared without case, so Name matches NAME.
			HashSet<string> columns = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
			string connectionString = string.Format("Data Source=127.0.0.1,{0};Initial Catalog={1};User ID=sa;Password=sa;Pooling=false", Port, database);
			using (SqlConnection connection = new SqlConnection(connectionString))
			using (SqlCommand command = new SqlCommand("SELECT * FROM " + table + " WHERE 1 = 0", connection))
			{
				connection.Open();
				using (SqlDataReader reader = command.ExecuteReader())
					for (int i = 0; i < reader.FieldCount; i++)
						columns.Add(reader.GetName(i));
			}
			return columns;
		}

		/// <summary>The DataColumn names a typed DataSet source file declares.</summary>
		static IEnumerable<string> DataSetColumns(string relativePath)
		{
			string dir = AppDomain.CurrentDomain.BaseDirectory;
			// Walks up from the output folder through its parent folders until the relative path
			// exists beneath one of them.
			while (!File.Exists(Path.Combine(dir, relativePath)))
				dir = Path.GetDirectoryName(dir);
			// Captures the word-character name in each DataColumn("Name" call.
			foreach (Match m in Regex.Matches(File.ReadAllText(Path.Combine(dir, relativePath)), "DataColumn\\(\"(\\w+)\""))
				yield return m.Groups[1].Value;
		}

		[Fact]
		public void InstallsTheDatabaseWithTheColumnsTheTypedDataSetsRead()
		{
			// The process id makes the name differ between test runs, since the tests do not drop
			// the databases they make.
			string database = "InstallTest" + Process.GetCurrentProcess().Id;
			string output;
			Assert.True(RunInstaller(database, out output) == 0, output);

			HashSet<string> view = ColumnsOf(database, "vw_Crystal_PropertyData");
			foreach (string column in DataSetColumns("TalneVio/src/dsPropertyFinancials.vb"))
				Assert.Contains(column, view);

			HashSet<string> contact = ColumnsOf(database, "tblAddressBook");
			foreach (string table in new[] { "tblABookLocation", "tblABookLocationType", "tblABookEntryType", "tblStatus" })
				contact.UnionWith(ColumnsOf(database, table));
			// Columns whose names start with MainContact are not checked against these tables.
			foreach (string column in DataSetColumns("SRBusinessLogic/src/TalneVioDataSet.GetABookAllInfoByEntryType.Designer.vb"))
				if (!column.StartsWith("MainContact"))
					Assert.Contains(column, contact);

			Assert.Contains("CategoryName", ColumnsOf(database, "tblAppointmentCategories"));
			Assert.Contains("PriorityOrder", ColumnsOf(database, "tblPriorities"));
			Assert.Contains("AppointmentLayout", ColumnsOf(database, "tblAppointments"));
		}

		[Fact]
		public void RefusesToMakeADatabaseThatIsAlreadyThereAndLeavesItAsItWas()
		{
			string database = "InstallTwice" + Process.GetCurrentProcess().Id;
			string output;
			Assert.Equal(0, RunInstaller(database, out output));
			// The second run's CREATE DATABASE is refused, so the installer exits with 1.
			Assert.Equal(1, RunInstaller(database, out output));
			// A column from the first install is still there, which shows the failed run did not
			// drop the database.
			Assert.Contains("ABookFileAs", ColumnsOf(database, "tblAddressBook"));
		}
	}
}
