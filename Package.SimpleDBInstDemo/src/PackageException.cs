using System;
using System.Data.SqlClient;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// A failure of the package itself (extracting, loading, finding the server's files).
	/// </summary>
	internal class PackageException : Exception
	{
		public PackageException(string message) : base(message)
		{
		}

		public PackageException(string message, Exception innerException) : base(message, innerException)
		{
		}
	}

	/// <summary>
	/// A batch the server refused, named by assembly, package and batch, with its SQL.
	/// </summary>
	internal class PackageSQLException : PackageException
	{
		public PackageSQLException(string assemblyName, string packageName, string batchName, string sql, SqlException innerException)
			: base(string.Format("{0} {1} {2}: {3}\r\n{4}", assemblyName, packageName, batchName, innerException.Message, sql), innerException)
		{
		}
	}

	/// <summary>
	/// Thrown when the user cancelled a running install.
	/// </summary>
	internal class ProgressCancelException : Exception
	{
		public ProgressCancelException(string message) : base(message)
		{
		}
	}
}
