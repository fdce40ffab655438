/*
 * Installs a packaged SQL script into a SQL Server database and reports progress through the
 * Status event. Execute first calls ConnectToDatabase. When MakeDatabase is set, that method
 * creates the database on a server-level connection and applies recovery mode, compatibility
 * level, full text and options; it then opens the database connection kept in m_SqlConnection and
 * m_SqlCommand. ExecutePackage runs an optional pre script, each packaged batch with progress, and
 * an optional post script on that shared command, then closes it. On any failure Execute drops a
 * database this run created and rethrows.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;

namespace Package.SimpleDBInstDemo
{
	internal class PackageExecutor : IProgressExecutor
	{
		#region private members

		private string m_ServerName = "(local)";
		private string m_DatabaseName = string.Empty;
		private string m_UserName = string.Empty;
		private string m_Password = string.Empty;
		private bool m_IntegratedSecurity = true;
		private bool m_MakeDatabase;
		private bool m_Retry = true;
		/// <summary>
		/// Set right after CREATE DATABASE succeeds, so a failure in the later ALTER or option
		/// steps still leads to the drop.
		/// </summary>
		private bool m_MadeDatabase;
		/// <summary>
		/// Created by ConnectToDatabase and disposed in ExecutePackage's finally block; all batches
		/// run on this command.
		/// </summary>
		private SqlConnection m_SqlConnection;
		private SqlCommand m_SqlCommand;
		private string m_PreSqlFile = string.Empty;
		private string m_PostSqlFile = string.Empty;
		private DatabaseProperties m_DatabaseProperties = null;
		/// <summary>
		/// Checked only before each packaged batch, so a cancel takes effect between batches, not
		/// during one.
		/// </summary>
		private bool m_CancelExecution = false;
		/// <summary>
		/// When true, OnStatus raises no events at all.
		/// </summary>
		private bool m_Quiet;

		private ProgressStatusEventHandler m_statusEvent;

		/// <summary>
		/// Synchronized accessors lock on the instance while changing the delegate, so handlers can
		/// be added or removed from another thread.
		/// </summary>
		public event ProgressStatusEventHandler Status
		{
			[MethodImpl(MethodImplOptions.Synchronized)]
			add { m_statusEvent += value; }
			[MethodImpl(MethodImplOptions.Synchronized)]
			remove { m_statusEvent -= value; }
		}

		public void CancelExecution()
		{
			m_CancelExecution = true;
		}

		public string ServerName
		{
			get { return m_ServerName; }
			set { m_ServerName = value; }
		}

		public string DatabaseName
		{
			get { return m_DatabaseName; }
			set { m_DatabaseName = value; }
		}

		public string UserName
		{
			get { return m_UserName; }
			set { m_UserName = value; }
		}

		public string Password
		{
			get { return m_Password; }
			set { m_Password = value; }
		}

		public bool IntegratedSecurity
		{
			get { return m_IntegratedSecurity; }
			set { m_IntegratedSecurity = value; }
		}

		public bool MakeDatabase
		{
			get { return m_MakeDatabase; }
			set { m_MakeDatabase = value; }
		}

		public bool Retry
		{
			get { return m_Retry; }
			set { m_Retry = value; }
		}

		public bool Quiet
		{
			get { return m_Quiet; }
			set { m_Quiet = value; }
		}

		public DatabaseProperties DatabaseProperties
		{
			get { return m_DatabaseProperties; }
			set { m_DatabaseProperties = value; }
		}

		public string PreSqlFile
		{
			get { return m_PreSqlFile; }
			set { m_PreSqlFile = value; }
		}

		public string PostSqlFile
		{
			get { return m_PostSqlFile; }
			set { m_PostSqlFile = value; }
		}


		/// <summary>
		/// Loads defaults from package properties. PACKAGE_UPGRADE_DATABASE equal to "True" turns
		/// database creation off, and full text is on only when PACKAGE_NEW_FULLTEXT equals "True";
		/// both comparisons are case-sensitive.
		/// </summary>
		public PackageExecutor()
		{
			m_DatabaseProperties = new DatabaseProperties();
			m_DatabaseProperties.DatabaseSize = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_DATABASE_SIZE");
			m_DatabaseProperties.DatabaseLocation = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_DATABASE_LOCATION");
			m_DatabaseProperties.LogLocation = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_LOG_LOCATION");
			m_DatabaseProperties.Collate = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_COLLATION");
			m_DatabaseProperties.RecoveryMode = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_RECOVERY_MODE");
			// An unparsable level leaves the value 0, which ConnectToDatabase reads as "don't
			// set".
			try
			{
				m_DatabaseProperties.CompatibilityLevel
					= System.Convert.ToInt32(PackageResourceManager.GetPackageProperty("PACKAGE_NEW_COMPATIBILITY_LEVEL"));
			}
			catch
			{
				// Invalid compatibility level, so do nothing
			}
			m_DatabaseProperties.SetDatabaseOptions(PackageResourceManager.GetPackageProperty("PACKAGE_NEW_DBOPTIONS"));
			m_MakeDatabase = PackageResourceManager.GetPackageProperty("PACKAGE_UPGRADE_DATABASE") != bool.TrueString;
			m_DatabaseName = PackageResourceManager.GetPackageProperty("PACKAGE_DATABASE_NAME");
			m_DatabaseProperties.FullTextEnabled = PackageResourceManager.GetPackageProperty("PACKAGE_NEW_FULLTEXT") == bool.TrueString;
		}

		#endregion

		#region event methods

		void OnStatus(ProgressStatusEventArgs e)
		{
			if (m_statusEvent != null && !m_Quiet)
				m_statusEvent(this, e);
		}

		#endregion

		#region private methods

		/// <summary>
		/// Without the database, the connection is server-level; CREATE and DROP DATABASE use that.
		/// With it, the connection is used for the install. Pooling is off so a closed connection
		/// doesn't keep a session on the database that would block a later drop.
		/// </summary>
		internal string GetConnectionString(bool includeDatabase)
		{
			string applicationName = "SimpleDBInstDemo";
			string connectionString = string.Empty;
			// A semicolon would start a new connection string keyword.
			applicationName = applicationName.Replace(';', ' ');

			connectionString += "Data Source=" + m_ServerName;
			if (includeDatabase)
				connectionString += ";initial catalog=" + m_DatabaseName;
			if (m_IntegratedSecurity)
				connectionString += ";integrated security=SSPI";
			else
				connectionString += ";user id=" + m_UserName
					+ ";password=" + m_Password;
			connectionString += ";pooling=false;application name=Bluefield -" + applicationName;
			return connectionString;
		}

		/// <summary>
		/// Brackets a name for T-SQL and doubles any closing bracket, so a]b becomes [a]]b]; null
		/// gives [].
		/// </summary>
		static string QuoteIdentifier(string name)
		{
			return "[" + (name == null ? string.Empty : name.Replace("]", "]]")) + "]";
		}

		/// <summary>
		/// Doubles single quotes for use inside '...', so O'Neil becomes O''Neil; null gives an
		/// empty string.
		/// </summary>
		static string EscapeLiteral(string text)
		{
			return text == null ? string.Empty : text.Replace("'", "''");
		}

		/// <summary>
		/// A SqlException is wrapped in PackageSQLException. When sqlBatches is given, the wrapper
		/// names the current assembly, package and batch so the error points at the failing batch;
		/// other exceptions pass through unchanged.
		/// </summary>
		void ExecuteSQLCommand(PackageResourceManager.SQLBatches sqlBatches, string sql)
		{
			m_SqlCommand.CommandText = sql;
			try
			{
				m_SqlCommand.ExecuteNonQuery();
			}
			catch (SqlException x)
			{
				if (sqlBatches != null)
				{
					PackageResourceManager.SQLBatches.SQLBatchesEnumerator p = sqlBatches.BatchesEnumerator;
					throw new PackageSQLException(p.AssemblyName, p.PackageName, p.BatchName, sql, x);
				}
				else
				{
					throw new PackageSQLException("Non-batch execution", "", "", sql, x);
				}
			}
		}

		/// <summary>
		/// A failed install drops the database only when this run created it; an existing database
		/// that CREATE DATABASE refused stays as it was.
		/// </summary>
		void DeleteDatabaseIfMade()
		{
			if (!m_MadeDatabase)
				return;
			// Opens a fresh server-level connection: the install connection is already closed by
			// then, and a database can't be dropped from a session using it.
			using (SqlConnection cnn = new SqlConnection(GetConnectionString(false)))
			using (SqlCommand sqlCommand = new SqlCommand("DROP DATABASE " + QuoteIdentifier(m_DatabaseName), cnn))
			{
				cnn.Open();
				sqlCommand.ExecuteNonQuery();
			}
			// Cleared so a second call does nothing.
			m_MadeDatabase = false;
		}

		void ConnectToDatabase()
		{
			string connectionString;
			SqlConnection cnn = null;
			SqlCommand sqlCommand = null;

			if (m_MakeDatabase)
			{
				OnStatus(new ProgressStatusEventArgs(string.Format("Creating Database {0}:{1}", m_ServerName, m_DatabaseName), -1));
				connectionString = GetConnectionString(false);

				try
				{
					cnn = new SqlConnection(connectionString);
					cnn.Open();
					sqlCommand = new SqlCommand();
					sqlCommand.CommandTimeout = 6000;
					sqlCommand.Connection = cnn;

					string createDBString = string.Empty;

					string databaseSize = m_DatabaseProperties.DatabaseSize;
					string databaseLocation = m_DatabaseProperties.DatabaseLocation;
					string logLocation = m_DatabaseProperties.LogLocation;
					string collate = m_DatabaseProperties.Collate;
					string recoveryMode = m_DatabaseProperties.RecoveryMode;

					// File clauses are built only when a size or location is given; otherwise
					// CREATE DATABASE takes the server's defaults.
					if (databaseSize.Length > 0
						|| databaseLocation.Length > 0
						|| logLocation.Length > 0)
					{
						// Reuses this command, which leaves it on master, where CREATE DATABASE
						// then runs.
						EnvironmentFolders eFolders = new EnvironmentFolders(sqlCommand);
						
						string databaseDataName = m_DatabaseName + "_Data";
						string databaseDataFilename = m_DatabaseName + "_Data.mdf";

						string databaseLogName = m_DatabaseName + "_Log";
						string databaseLogFilename = m_DatabaseName + "_Log.ldf";

						if (databaseSize.Length > 0
							|| databaseLocation.Length > 0)
						{
							string databasePrimary = string.Empty;
							databasePrimary += "NAME= " + QuoteIdentifier(databaseDataName) + ", ";
							if (databaseSize.Length > 0)
								databasePrimary += "SIZE=" + databaseSize + ", ";
							// With database Sales, an empty location and size 10MB, this gives ON
							// (NAME= [Sales_Data], SIZE=10MB, FILENAME='<master folder,
							// lowercased>\Sales_Data.mdf').
							string dataFolder = eFolders.ExpandFolder( databaseLocation);
							databasePrimary += "FILENAME='"
								+ EscapeLiteral(Path.Combine(dataFolder, databaseDataFilename)) + "'";

							createDBString += "\r\n ON (" + databasePrimary + ")";
						}

						// The log clause gets no SIZE, only a name and a file.
						if (logLocation.Length > 0)
						{
							string databaseLog = string.Empty;
							databaseLog += "NAME= " + QuoteIdentifier(databaseLogName) + ", ";
							string logFolder = eFolders.ExpandFolder(logLocation);
							databaseLog += "FILENAME='"
								+ EscapeLiteral(Path.Combine(logFolder, databaseLogFilename)) + "'";

							createDBString += "\r\n LOG ON (" + databaseLog + ")";
						}
					}

					if (collate.Length > 0)
					{
						createDBString += "\r\n COLLATE " + collate;
					}

					sqlCommand.CommandText = "CREATE DATABASE " + QuoteIdentifier(m_DatabaseName)
						+ createDBString;
					sqlCommand.ExecuteNonQuery();

					m_MadeDatabase = true;

					// "DEFAULT" keeps the server's setting; an empty value means SIMPLE; any other
					// text, such as FULL, is used as given.
					if (recoveryMode != "DEFAULT")
					{
						string recoveryModeWord = "SIMPLE";
						if (recoveryMode.Length > 0)
						    recoveryModeWord = recoveryMode;
						sqlCommand.CommandText = "ALTER DATABASE " + QuoteIdentifier(m_DatabaseName)
							+ "\r\n SET RECOVERY " + recoveryModeWord;
						sqlCommand.ExecuteNonQuery();
					}

					// 0 means no level was configured.
					if (m_DatabaseProperties.CompatibilityLevel != 0)
					{
						sqlCommand.CommandText = "Exec sp_dbcmptlevel '"
							+ EscapeLiteral(m_DatabaseName) + "', '"
							+ m_DatabaseProperties.CompatibilityLevel + "'" ;
						sqlCommand.ExecuteNonQuery();
					}

					if (m_DatabaseProperties.FullTextEnabled)
					{
						// The IF skips the call on servers where full text isn't installed.
						sqlCommand.CommandText = String.Format(
							"IF (1 = FULLTEXTSERVICEPROPERTY('IsFullTextInstalled'))\r\n"
							+ "begin\r\nEXEC {0}.[dbo].[sp_fulltext_database] @action = 'enable'\r\nend",
							QuoteIdentifier(m_DatabaseName));
						sqlCommand.ExecuteNonQuery();
					}

					string [] options = m_DatabaseProperties.DatabaseOptions;
					if (options != null)
					{
						// Each option is switched on separately, and failures are ignored so one
						// rejected option doesn't stop the install. Empty entries from a doubled
						// separator are skipped.
						foreach(string option in options)
						{
							try
							{
								if (option.Length > 0)
								{
									sqlCommand.CommandText = "Exec sp_dboption '"
										+ EscapeLiteral(m_DatabaseName) + "', '"
										+ EscapeLiteral(option) + "' ,'on'";
									sqlCommand.ExecuteNonQuery();
								}
							}
							catch
							{
								// ignore
							}
						}
					}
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

			// Runs whether or not the database was just created.
			OnStatus(new ProgressStatusEventArgs(
				string.Format("Connecting to database {0}:{1}", m_ServerName, m_DatabaseName), -1));
			connectionString = GetConnectionString(true);

			try
			{
				cnn = new SqlConnection(connectionString);
				cnn.Open();
			}
			catch
			{
				// The half-opened connection is released before rethrowing; m_SqlConnection stays
				// unset.
				if (cnn != null)
					cnn.Dispose();
				throw;
			}
			sqlCommand = new SqlCommand();
			sqlCommand.CommandTimeout = 6000;
			sqlCommand.Connection = cnn;
			// Ownership passes to ExecutePackage, whose finally block closes both.
			m_SqlConnection = cnn;
			m_SqlCommand = sqlCommand;
		}

		void ExitIfCancelExecutionIsTrue()
		{
			if (m_CancelExecution)
			{
				throw new ProgressCancelException("Execution cancelled");
			}
		}

		/// <summary>
		/// Callers read progress through Status; subscribe before calling. Cancellation arrives as
		/// ProgressCancelException.
		/// </summary>
		public void Execute()
		{
			try
			{
				OnStatus(new ProgressStatusEventArgs("Connecting To Database", 0));

				ConnectToDatabase();

				ExecutePackage();
			}
			catch
			{
				// Runs for any failure, including a cancel, so a cancelled install of a new
				// database removes it.
				DeleteDatabaseIfMade();
				throw;
			}
		}

		/// <summary>
		/// Skips a null or empty name. Otherwise it reads the whole file and runs its batches in
		/// order without batch context. Any error is printed to the console and swallowed, so the
		/// rest of that file is skipped but the install goes on.
		/// </summary>
		void RunSQLFile(string fileName, string displayMessage)
		{
			if (fileName != null && fileName.Length > 0)
			{
				try
				{
					string[] batches;
					using (StreamReader sqlFile = new StreamReader(fileName))
					{
						string sqlFileText = sqlFile.ReadToEnd();
						// Splits at a line break followed by GO; "A\r\nGO\r\nB" gives "A" and
						// "\r\nB".
						batches = Regex.Split(sqlFileText, "\r\nGO");
					}

					OnStatus(new ProgressStatusEventArgs(displayMessage, -1));
					foreach (string sql in batches)
					{
						ExecuteSQLCommand(null, sql);
					}
				}
				catch (Exception x)
				{
					Console.WriteLine(x.Message);
					//ignore
				}
			}

		}

		void ExecutePackage()
		{
			string message = string.Empty;
			OnStatus(new ProgressStatusEventArgs("Running SQL script", 0));
			// Restored in the finally block.
			string originalDirectory = Directory.GetCurrentDirectory();
			try
			{
				// ensure that our working directory is in the same place as our assemblies
				string packageDir = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
				Directory.SetCurrentDirectory(packageDir);

				// The runtime calls ResolveAssembly when an assembly can't be found. It returns
				// the compression library extracted from this assembly's resources.
				AppDomain.CurrentDomain.AssemblyResolve += new ResolveEventHandler(new CompressionAssemblyLoader().ResolveAssembly);

				int streamSize, estCount, progress;
				PackageResourceManager.SQLBatches sqlBatches;

				RunSQLFile(PreSqlFile, "Running pre-processing script");


				sqlBatches = PackageResourceManager.GetSQLBatches();
				progress = 0;
				streamSize = sqlBatches.SchemaCount;
				// Reports about every 1/500 of the batches: 1,200 schema batches give estCount 2,
				// so every second batch raises Status; under 1,000 gives 1, i.e. every batch.
				estCount = (streamSize/500 == 0) ? 1 : streamSize/500;
				message = "Running SQL Schema script";
				string schemaMessage = "";
				foreach (PackageResourceManager.SQLBatch sqlBatch in sqlBatches)
				{
					ExitIfCancelExecutionIsTrue();


					// cnt is 1-based. At SchemaCount+1 the first data batch starts, and progress
					// becomes the schema count so percentages restart from zero for the data part.
					int cnt = sqlBatch.Index+1;
					if (cnt == sqlBatches.SchemaCount+1)
					{
						progress = sqlBatches.SchemaCount;
						streamSize = sqlBatches.DataCount;
						estCount = (streamSize/500 == 0) ? 1 : streamSize/500;
						schemaMessage = string.Format("Running SQL Data script from {0}", sqlBatches.BatchesEnumerator.AssemblyName);
						OnStatus(new ProgressStatusEventArgs(message, 1));
					}


					// With 1,000 schema and 300 data batches, estCount is 1 and batch 1,150
					// reports 100*(1150-1000)/300 = 50 percent.
					if ((cnt - progress)%estCount == 0)
					{
						message = string.Format("{0} {1} - {2}", schemaMessage, sqlBatches.BatchesEnumerator.PackageName, sqlBatches.BatchesEnumerator.BatchName);
						OnStatus(new ProgressStatusEventArgs(message, 100*(cnt - progress)/streamSize));
					}


					// Passing sqlBatches lets a failure name the batch that caused it.
					ExecuteSQLCommand(sqlBatches, sqlBatch.SQL);
				}


				RunSQLFile(PostSqlFile, "Running post-processing script");

			}
			finally
			{
				// Sent on success and failure alike to clear the status display.
				OnStatus(new ProgressStatusEventArgs(""));
				// Closed here, so DeleteDatabaseIfMade later needs its own connection.
				if (m_SqlConnection != null)
				{
					if (m_SqlConnection.State == ConnectionState.Open)
						m_SqlConnection.Close();
					m_SqlConnection.Dispose();
				}
				if (m_SqlCommand != null)
				{
					m_SqlCommand.Dispose();
				}
				Directory.SetCurrentDirectory(originalDirectory);
			}
		}

		#endregion

	}
}
