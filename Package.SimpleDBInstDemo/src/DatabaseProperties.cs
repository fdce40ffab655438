/*
 * Holds the settings used when a new database is created: size, data and log locations, collation,
 * recovery mode, compatibility level, a full-text flag and a list of options. Values are plain
 * fields behind properties; SetDatabaseOptions turns one delimited string into the options array
 * using the current Separator, so Separator has to be set before that call.
 */
using System;

namespace Package.SimpleDBInstDemo
{
	internal class DatabaseProperties
	{
		private string m_DatabaseSize;
		private string m_DatabaseLocation;
		private string m_LogLocation;
		private string m_Collate;
		private string m_RecoveryMode;
		private int m_CompatibilityLevel;
		/// <summary>
		/// Stays null until SetDatabaseOptions or the property assigns it.
		/// </summary>
		private string [] m_DatabaseOptions = null;
		private char m_Separator = ';';
		private bool m_FullTextEnabled;


		public DatabaseProperties()
		{
		}

		public string DatabaseSize
		{
			get { return m_DatabaseSize; }
			set { m_DatabaseSize = value; }
		}

		public string DatabaseLocation
		{
			get { return m_DatabaseLocation; }
			set { m_DatabaseLocation = value; }
		}

		public string LogLocation
		{
			get { return m_LogLocation; }
			set { m_LogLocation = value; }
		}

		public string Collate
		{
			get { return m_Collate; }
			set { m_Collate = value; }
		}

		public string RecoveryMode
		{
			get { return m_RecoveryMode; }
			set { m_RecoveryMode = value; }
		}

		public int CompatibilityLevel
		{
			get { return m_CompatibilityLevel; }
			set { m_CompatibilityLevel = value; }
		}

		public string[] DatabaseOptions
		{
			get { return m_DatabaseOptions; }
			set { m_DatabaseOptions = value; }
		}

		public char Separator
		{
			get { return m_Separator; }
			set { m_Separator = value; }
		}

		public bool FullTextEnabled
		{
			get { return m_FullTextEnabled; }
			set { m_FullTextEnabled = value; }
		}

		public void SetDatabaseOptions(string text)
		{
			// Split keeps empty entries, so "a;;b" gives three items, one of them empty; a null
			// text throws.
			m_DatabaseOptions = text.Split(Separator);
		}
	}
}
