using System;
using System.IO;
using System.Reflection;

namespace Package.SimpleDBInstDemo
{
	/// <summary>
	/// Resolves one compression assembly by writing an embedded resource to a temp file and loading
	/// its bytes. The file and folder are removed by the finalizer or when extraction fails.
	/// </summary>
	[Serializable()]
	internal class CompressionAssemblyLoader
	{
		private string m_Filename;
		private string m_TempPath;
		private bool m_RemoveFolder;
		private Assembly m_CompressionAssembly;

		/// <summary>
		/// We want to make sure that we tidy up after ourselves and get rid of any files we've extracted to disk.
		/// </summary>
		~CompressionAssemblyLoader()
		{
			// Runs on the finalizer thread. CleanUp swallows its own errors, so nothing escapes
			// here.
			CleanUp();
		}

		/// <summary>
		/// In case the garbage collector doesn't call our finalizer, we do some tidying up.
		/// </summary>
		private void CleanUp()
		{
			if(m_Filename != null)
			{
				try
				{
					if (File.Exists(m_Filename))
						File.Delete(m_Filename);
					m_Filename = null;
				}
				catch
				{
					// We don't really want to crash if we can't tidy up the file. Besides, we can't be sure
					// at this point that we should let any exception through, it might be put to bad use.
				}
			}

			// Directory.Delete is not recursive, so the file is deleted first. Only a folder
			// created by this loader is removed.
			if (m_RemoveFolder)
			{
				try
				{
					if (Directory.Exists(m_TempPath))
						Directory.Delete(m_TempPath);

					m_TempPath = null;
				}
				catch
				{
					// We don't really want to crash if we can't tidy up the file. Besides, we can't be sure
					// at this point that we should let any exception through, it might be put to bad use.
				}
			}
		}

		/// <summary>
		/// Tries a per-run GUID folder under a shared temp folder, falling back to the temp root.
		/// m_RemoveFolder is true only when the GUID folder was created, so cleanup never deletes a
		/// folder it did not make.
		/// </summary>
		private void VerifyTheRedGateTempPathExists()
		{
			m_TempPath = System.IO.Path.GetTempPath() + "Bluefield\\";

			string saveTempPath = m_TempPath;
			m_RemoveFolder = false;

			if(!System.IO.Directory.Exists(m_TempPath))
			{
				try
				{
					System.IO.Directory.CreateDirectory(m_TempPath);
				}
				catch
				{
					// Is OK, means an anonymous user is running the package
					m_TempPath = System.IO.Path.GetTempPath();
					saveTempPath = m_TempPath;
				}
			}

			// The GUID keeps concurrent runs from writing to the same file.
			m_TempPath = m_TempPath + System.Guid.NewGuid().ToString() + "\\";

			try
			{
				System.IO.Directory.CreateDirectory(m_TempPath);
				m_RemoveFolder = true;
			}
			catch
			{
				// We are not going to have permission to access the shared temp path
				// do not try to delete it later
				m_TempPath = saveTempPath;
			}
		}

		private void ExtractAndLoadDll(string name)
		{
			// Extracts at most once per loader. Later resolve requests return the cached assembly.
			if (m_CompressionAssembly != null)
				return;


			// The resource name is the package name, a dot, then the file name.
			string fullResourceName = PackageResourceManager.GetPackageProperty("PACKAGE_NAME") + "." + name;
			Assembly thisAssembly = Assembly.GetAssembly(typeof(PackageExecutor));
			Stream manifestStream = null;
			FileStream fileStream = null;

			VerifyTheRedGateTempPathExists();

			m_Filename = Path.Combine(m_TempPath, name);

			try
			{
				// Get the manifest resource stream
				manifestStream = thisAssembly.GetManifestResourceStream(fullResourceName);
				// Extract data to file
				fileStream = new FileStream(m_Filename, FileMode.Create);

				// Copy the data to the temporary file
				int b;
				while ((b = manifestStream.ReadByte()) != -1)
				{
					fileStream.WriteByte((Byte)b);
				}
			}
			catch (UnauthorizedAccessException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("Access denied when extracting compression module to file '{0}': {1}", m_Filename, e.Message), e);
			}
			catch (System.Security.SecurityException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("Access denied when extracting compression module to file '{0}': {1}", m_Filename, e.Message), e);
			}
			catch (System.IO.IOException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("I/O error occurred extracting compression module to file '{0}': {1}", m_Filename, e.Message), e);
			}
			finally
			{
				if (fileStream != null)
				{
					try
					{
						fileStream.Close();
					}
					catch (IOException)
					{
						// Can't be sure at this point, so let's return.
					}
				}

				if (manifestStream != null)
				{
					try
					{
						manifestStream.Close();
					}
					catch (IOException)
					{
						// Can't be sure at this point, so let's return.
					}
				}
			}

			try
			{
				// Load from file
				fileStream = new FileStream(m_Filename, FileMode.Open, FileAccess.Read);

				Byte[] buffer = new Byte[new System.IO.FileInfo(m_Filename).Length];
				// This may not read the whole file if the stream has been opened across
				// a network. However this won't happen in our case because the file exists
				// in the temporary folder.
				fileStream.Read(buffer, 0, buffer.Length);
				// Loading from a byte array keeps the file unlocked, so CleanUp can delete it.
				m_CompressionAssembly = AppDomain.CurrentDomain.Load(buffer);

				// Check for failure
				if (m_CompressionAssembly == null)
					throw new PackageException("Failed to load compression library assembly '{0}'.");
			}
			catch (UnauthorizedAccessException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("Access denied when loading compression library from '{0}': {1}", m_Filename, e.Message), e);
			}
			catch (System.Security.SecurityException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("Access denied when loading compression library from '{0}': {1}", m_Filename, e.Message), e);
			}
			catch (System.IO.IOException e)
			{
				CleanUp();
				throw new PackageException(
					string.Format("I/O error occurred when loading compression library from '{0}': {1}", m_Filename, e.Message), e);
			}
			finally
			{
				if (fileStream != null)
				{
					try
					{
						fileStream.Close();
					}
					catch (IOException)
					{
						// Can't be sure at this point, so let's return.
					}
				}
			}

		}

		/// <summary>
		/// Loads assembly from file adjacent to this file
		/// </summary>
		/// <returns>The loaded assembly</returns>
		private Assembly LoadAssembly()
		{
			ExtractAndLoadDll("RedGate.Compression.ZLib.dll");
			return m_CompressionAssembly;
		}

		/// <summary>
		/// The name is matched as a substring of the requested name. Any other name returns null,
		/// leaving resolution to other handlers.
		/// </summary>
		public Assembly ResolveAssembly(object sender, System.ResolveEventArgs e)
		{
			if (e.Name.IndexOf("RedGate.Compression.ZLib") < 0)
				return null;	// we can only handle this one assembly.
			return LoadAssembly();
		}
	}
}
