/*
 * Builds a table mapping %NAME% placeholders to folder paths and substitutes them into folder
 * strings. Init fills the table from the folder holding the master database file, the server's
 * default data and log folders (falling back to the master folder when unset), and each process
 * environment variable. ExpandFolder then replaces every placeholder it finds. One constructor
 * reuses a caller's open command; the other opens its own connection, runs Init and closes it, so
 * the table needs no live connection afterwards.
 */
using System;
using System.IO;
using System.Data;
using System.Data.SqlClient;
using System.Collections;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// Replaces environment strings in the environment folders,
	/// including substituting sql database locations
	/// </summary>
	internal class EnvironmentFolders
	{
		/// <summary>
		/// Keys include the percent signs, e.g. "%SQLLOGPATH%"; values are the replacement paths.
		/// </summary>
		private Hashtable m_Folders;

		public EnvironmentFolders(SqlCommand sqlCommand)
		{
			Init(sqlCommand);
		}
		public EnvironmentFolders(string serverName, bool integratedSecurity, string userName, string password)
		{
			string connectionString = string.Empty;
			SqlConnection cnn = null;
			SqlCommand sqlCommand = null;

			connectionString += "Data Source=" + serverName;
			if (integratedSecurity)
				connectionString += ";integrated security=SSPI";
			else
				connectionString += ";user id=" + userName
					+ ";password=" + password;
			// With pooling off, closing the connection ends the server session instead of
			// returning it to a pool.
			connectionString += ";pooling=false";

			try
			{
				cnn = new SqlConnection(connectionString);
				cnn.Open();
				sqlCommand = new SqlCommand();
				sqlCommand.CommandTimeout = 6000;
				sqlCommand.Connection = cnn;

				Init(sqlCommand);
			}
			finally
			{
				if (sqlCommand != null)
					sqlCommand.Dispose();
				if (cnn != null)
				{
					if (cnn.State == ConnectionState.Open)
						cnn.Close();
					cnn.Dispose();
				}
			}

		}
		void Init(SqlCommand sqlCommand)
		{
			m_Folders = new Hashtable();

			string masterFolder = GetMasterDatabaseFolder(sqlCommand);
			m_Folders.Add("%SQLMASTERDATABASEPATH%", masterFolder);

			string sqlFolder = GetSQLRegistrySetting("DefaultData", sqlCommand);
			// An unset registry value, or a failed query that GetSQLRegistrySetting swallowed,
			// falls back to the master folder.
			if (sqlFolder == null || sqlFolder.Length == 0)
				sqlFolder = masterFolder;
			m_Folders.Add("%SQLDATABASEPATH%", sqlFolder);

			sqlFolder = GetSQLRegistrySetting("DefaultLog", sqlCommand);
			if (sqlFolder == null || sqlFolder.Length == 0)
				sqlFolder = masterFolder;
			m_Folders.Add("%SQLLOGPATH%", sqlFolder);

			foreach(DictionaryEntry o in Environment.GetEnvironmentVariables())
			{
				m_Folders.Add("%" + (string)o.Key + "%", o.Value);
			}
		}

		public string ExpandFolder(string folder)
		{
			string expandedFolder = folder;
			// Null or empty input means the master database folder.
			if (expandedFolder == null || expandedFolder == string.Empty)
				expandedFolder = "%SQLMASTERDATABASEPATH%";
			// Input and keys are both lowercased, so matching ignores case and the result is all
			// lowercase: "%SQLDATABASEPATH%\Sub" with a data folder of D:\Data gives
			// "d:\data\sub".
			expandedFolder = expandedFolder.ToLower();
			foreach (DictionaryEntry entry in m_Folders)
			{
				string key = (string)entry.Key;
				string value = (string)entry.Value;
				expandedFolder = expandedFolder.Replace(key.ToLower(), value.ToLower());
			}
			return expandedFolder;
		}
		/// <summary>
		/// Reads one value under the instance's MSSQLServer registry key through
		/// xp_instance_regread and returns it, or an empty string when no row comes back or the
		/// query fails.
		/// </summary>
		private static string GetSQLRegistrySetting(string value, SqlCommand sqlCommand)
		{
			string folder = string.Empty;

			sqlCommand.CommandText = "USE master";
			sqlCommand.ExecuteNonQuery();

			sqlCommand.CommandText = String.Format(
				"declare @returncode int,\r\n"
				+ "@path nvarchar(4000)\r\n"
				+ @"exec @returncode = master.dbo.xp_instance_regread N'HKEY_LOCAL_MACHINE',N'Software\Microsoft\MSSQLServer\MSSQLServer',N'{0}', @path output, 'no_output'"
				+ "\r\n"
				+ "Select @path",
				value);

			SqlDataReader dataReader = null;
			try
			{
				dataReader = sqlCommand.ExecuteReader();
				if (dataReader.Read())
				{
					// GetString throws on a NULL result; the catch below turns that into an empty
					// string.
					folder = dataReader.GetString(0);
				}
			}
			catch
			{
				// ignore errors
			}
			finally
			{
				if (dataReader != null)
					dataReader.Close();
			}
			return folder;
		}

		/// <summary>
		/// Returns the directory of master's file from sysdatabases, e.g. C:\SQL\Data\master.mdf
		/// gives C:\SQL\Data. Throws PackageException when nothing is found, since every other
		/// default falls back to this folder.
		/// </summary>
		private static string GetMasterDatabaseFolder(SqlCommand sqlCommand)
		{
			string folder = string.Empty;

			sqlCommand.CommandText = "USE master";
			sqlCommand.ExecuteNonQuery();

			sqlCommand.CommandText = "SELECT filename FROM sysdatabases WHERE name = 'master'";
			SqlDataReader dataReader = sqlCommand.ExecuteReader();
			if (dataReader.Read())
			{
				folder = System.IO.Path.GetDirectoryName(dataReader.GetString(0));
			}
			// The reader must be closed before the next command can run on the same connection.
			dataReader.Close();
			if (folder == string.Empty)
				throw new PackageException("master database not found");
			return folder;
		}
	}


}
