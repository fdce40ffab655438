/*
 * Loads the package's properties and SQL batches from resources embedded in this assembly.
 * GetPackageProperty parses the properties once and caches them for later calls. GetSQLBatches
 * builds a SQLBatches that decompresses each matching resource with ZLibInputStream, splits it and
 * numbers its batches, schema before data. Enumerating it creates a SQLBatchesEnumerator that the
 * collection keeps, so the caller can ask for the assembly, package and batch name of the current
 * batch while the loop runs.
 */
using System;
using System.Collections;
using System.IO;
using System.Reflection;
using System.Text.RegularExpressions;
using RedGate.Compression.ZLib;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// Reads the package from this assembly's resources: its properties (Package.properties, one
	/// NAME=value a line) and its SQL batches (PACKAGE_NAME.Schema.*.sql.gz, then
	/// PACKAGE_NAME.Data.*.sql.gz, each set in file-name order, split at lines holding only GO).
	/// </summary>
	internal class PackageResourceManager
	{
		private static Hashtable s_Properties;

		/// <summary>
		/// A property the package does not set gives an empty string.
		/// </summary>
		public static string GetPackageProperty(string name)
		{
			if (s_Properties == null)
			{
				// The table is built in a local and stored only after the whole file is read, so a
				// read that throws leaves the cache null and the next call reads again.
				Hashtable properties = new Hashtable();
				using (StreamReader reader = new StreamReader(typeof(PackageResourceManager).Assembly.GetManifestResourceStream("Package.properties")))
				{
					string line;
					while ((line = reader.ReadLine()) != null)
					{
						// The line is split at its first '=', so a value may itself hold '='.
						// Lines without one, or starting with it, are skipped, and a repeated name
						// keeps its last value.
						int i = line.IndexOf('=');
						if (i > 0)
							properties[line.Substring(0, i).Trim()] = line.Substring(i + 1).Trim();
					}
				}
				s_Properties = properties;
			}
			string value = (string)s_Properties[name];
			return value == null ? string.Empty : value;
		}

		public static SQLBatches GetSQLBatches()
		{
			return new SQLBatches(typeof(PackageResourceManager).Assembly);
		}

		internal class SQLBatch
		{
			private int m_Index;
			private string m_SQL;
			private string m_Name;

			public SQLBatch(int index, string sql, string name)
			{
				m_Index = index;
				m_SQL = sql;
				m_Name = name;
			}

			/// <summary>
			/// Position among all batches: schema batches first, then data batches.
			/// </summary>
			public int Index
			{
				get { return m_Index; }
			}

			public string SQL
			{
				get { return m_SQL; }
			}

			public string Name
			{
				get { return m_Name; }
			}
		}

		internal class SQLBatches : IEnumerable
		{
			private ArrayList m_Batches = new ArrayList();
			private Assembly m_Assembly;
			private int m_SchemaCount;
			private int m_DataCount;
			private SQLBatchesEnumerator m_Enumerator;

			public SQLBatches(Assembly assembly)
			{
				m_Assembly = assembly;
				string[] names = assembly.GetManifestResourceNames();
				// Ordinal order compares character by character, so 10_x.sql.gz sorts before
				// 2_x.sql.gz, and the batches run in this order.
				Array.Sort(names, StringComparer.Ordinal);
				string prefix = GetPackageProperty("PACKAGE_NAME") + ".";
				// Schema is read before data, so data indexes start at SchemaCount: with 3 schema
				// batches, the first data batch has index 3.
				m_SchemaCount = ReadBatches(names, prefix + "Schema.");
				m_DataCount = ReadBatches(names, prefix + "Data.");
			}

			private int ReadBatches(string[] names, string prefix)
			{
				int count = 0;
				foreach (string name in names)
				{
					if (!name.StartsWith(prefix) || !name.EndsWith(".sql.gz"))
						continue;
					string text;
					using (StreamReader reader = new StreamReader(new ZLibInputStream(m_Assembly.GetManifestResourceStream(name))))
						text = reader.ReadToEnd();
					// This removes the prefix and the .gz ending: Pkg.Schema.01_Tables.sql.gz with
					// prefix Pkg.Schema. gives 01_Tables.sql.
					string fileName = name.Substring(prefix.Length, name.Length - prefix.Length - ".gz".Length);
					int number = 0;
					foreach (string sql in Regex.Split(text, @"^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
					{
						// Blank pieces, such as the text after a final GO, are dropped and take no
						// number.
						if (sql.Trim().Length == 0)
							continue;
						number++;
						// The list's count before the add is the batch's position among all
						// batches. Names read like 01_Tables.sql #2.
						m_Batches.Add(new SQLBatch(m_Batches.Count, sql, fileName + " #" + number));
						count++;
					}
				}
				return count;
			}

			public int SchemaCount
			{
				get { return m_SchemaCount; }
			}

			public int DataCount
			{
				get { return m_DataCount; }
			}

			/// <summary>
			/// The enumerator of the running foreach, which names the batch being run.
			/// </summary>
			public SQLBatchesEnumerator BatchesEnumerator
			{
				get { return m_Enumerator; }
			}

			public IEnumerator GetEnumerator()
			{
				// Each enumeration replaces the kept enumerator, so BatchesEnumerator refers to
				// the most recent foreach.
				m_Enumerator = new SQLBatchesEnumerator(this);
				return m_Enumerator;
			}

			internal class SQLBatchesEnumerator : IEnumerator
			{
				private SQLBatches m_Owner;
				private int m_Position = -1;

				public SQLBatchesEnumerator(SQLBatches owner)
				{
					m_Owner = owner;
				}

				public bool MoveNext()
				{
					m_Position++;
					return m_Position < m_Owner.m_Batches.Count;
				}

				public void Reset()
				{
					m_Position = -1;
				}

				public object Current
				{
					get { return m_Owner.m_Batches[m_Position]; }
				}

				public string AssemblyName
				{
					get { return m_Owner.m_Assembly.GetName().Name; }
				}

				public string PackageName
				{
					get { return GetPackageProperty("PACKAGE_NAME"); }
				}

				public string BatchName
				{
					// This reads Current, so it is valid only after MoveNext has returned true.
					get { return ((SQLBatch)Current).Name; }
				}
			}
		}
	}
}
