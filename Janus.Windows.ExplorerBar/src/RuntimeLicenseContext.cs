using System;
using System.Collections;
using System.ComponentModel;
using System.Globalization;
using System.IO;
using System.Net;
using System.Reflection;
using System.Reflection.Emit;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security;
using System.Security.Permissions;

namespace Janus.Windows.ExplorerBar
{
    internal class RuntimeLicenseContext : LicenseContext
    {
        public RuntimeLicenseContext()
        {
        }

        /// <summary>
        /// A non-null resourceAssembly only skips the license-file lookup. It is not searched
        /// itself, because it is replaced by the entry assembly below.
        /// </summary>
        public override string GetSavedLicenseKey(Type type, Assembly resourceAssembly)
        {
            Uri licenseFile = null;
            if (resourceAssembly == null)
            {
                string rawFile = AppDomain.CurrentDomain.SetupInformation.LicenseFile;
                string applicationBase;
                FileIOPermission permission = new FileIOPermission(PermissionState.Unrestricted);
                // The assertion lets the ApplicationBase read succeed under partial trust.
                // RevertAssert in finally ends the elevation right after that read.
                permission.Assert();
                try
                {
                    applicationBase = AppDomain.CurrentDomain.SetupInformation.ApplicationBase;
                }
                finally
                {
                    CodeAccessPermission.RevertAssert();
                }
                if (rawFile != null && applicationBase != null)
                {
                    // A relative LicenseFile is resolved against the application base directory.
                    licenseFile = new Uri(new Uri(applicationBase), rawFile);
                }
            }

            if (licenseFile == null)
            {
                resourceAssembly = Assembly.GetEntryAssembly();
                string key = null;
                if (resourceAssembly != null)
                {
                    key = this.GetKeyFromAssembly(type, resourceAssembly);
                }
                // An empty key counts as not found, so the search continues through the loaded
                // assemblies.
                if (key != null && key.Length > 0)
                {
                    return key;
                }
                foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
                {
                    // Dynamic assemblies are skipped, because they have no code base from which to
                    // derive a resource name.
                    if (!(assembly is AssemblyBuilder))
                    {
                        key = this.GetKeyFromAssembly(type, assembly);
                        if (key != null && key.Length > 0)
                        {
                            return key;
                        }
                    }
                }
            }
            else
            {
                // When a license file is configured, only that file is consulted. If it cannot be
                // opened, the method returns null without searching any assemblies.
                Stream stream = OpenRead(licenseFile);
                if (stream != null)
                {
                    string[] segments = licenseFile.Segments;
                    string fileName = segments[segments.Length - 1];
                    // The assembly name is the file name without its last extension; for example,
                    // "App.exe.licenses" gives "App.exe".
                    string assemblyName = fileName.Substring(0, fileName.LastIndexOf("."));
                    return this.GetKeyFromStream(type, assemblyName, stream);
                }
            }
            return null;
        }

        private string GetKeyFromAssembly(Type type, Assembly assembly)
        {
            FileIOPermission permission = new FileIOPermission(PermissionState.Unrestricted);
            permission.Assert();
            try
            {
                // The code base is turned into a bare file name. For example, a path ending in
                // App.exe looks for "App.exe.licenses", first by exact name and then
                // case-insensitively.
                string fileName = new Uri(assembly.EscapedCodeBase, true).LocalPath;
                fileName = new FileInfo(fileName).Name;
                Stream stream = assembly.GetManifestResourceStream(fileName + ".licenses");
                if (stream == null)
                {
                    stream = this.FindResource(assembly, fileName + ".licenses");
                }
                return this.GetKeyFromStream(type, fileName, stream);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        private string GetKeyFromStream(Type type, string assemblyName, Stream stream)
        {
            Hashtable licenses = null;
            if (stream != null)
            {
                licenses = this.ReadLicenses(stream, assemblyName.ToUpper(CultureInfo.InvariantCulture));
            }
            if (licenses != null)
            {
                // Entries are matched with Version removed on both sides, so a key compiled
                // against another version still matches. If none matches, the exact name is looked
                // up, and the Hashtable indexer yields null when it is absent.
                string shortTypeName = this.RemoveVersion(type.AssemblyQualifiedName);
                string lookupKey = type.AssemblyQualifiedName;
                foreach (object entry in licenses.Keys)
                {
                    string entryName = entry as string;
                    if (entryName != null)
                    {
                        entryName = this.RemoveVersion(entryName);
                        if (string.Compare(shortTypeName, entryName, false, CultureInfo.InvariantCulture) == 0)
                        {
                            lookupKey = entry as string;
                            break;
                        }
                    }
                }
                return (string)licenses[lookupKey];
            }
            return null;
        }

        /// <summary>
        /// If no name matches case-insensitively, the original name is passed on and the resource
        /// lookup finds nothing.
        /// </summary>
        private Stream FindResource(Assembly assembly, string resourceName)
        {
            CompareInfo compareInfo = CultureInfo.InvariantCulture.CompareInfo;
            foreach (string name in assembly.GetManifestResourceNames())
            {
                if (compareInfo.Compare(name, resourceName, CompareOptions.IgnoreCase) == 0)
                {
                    resourceName = name;
                    break;
                }
            }
            return assembly.GetManifestResourceStream(resourceName);
        }

        /// <summary>
        /// The stored name is compared exactly with the uppercased caller name, so it only matches
        /// when it was stored in uppercase. Any type the binder rejects raises a
        /// SerializationException, which propagates to the caller.
        /// </summary>
        private Hashtable ReadLicenses(Stream stream, string assemblyName)
        {
            IFormatter formatter = new BinaryFormatter();
            formatter.Binder = new LicenseDataBinder();
            new SecurityPermission(SecurityPermissionFlag.SerializationFormatter).Assert();
            object data;
            try
            {
                data = formatter.Deserialize(stream);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            if (data is object[])
            {
                object[] values = (object[])data;
                if (values[0] is string && (string)values[0] == assemblyName)
                {
                    return (Hashtable)values[1];
                }
            }
            return null;
        }

        private string RemoveVersion(string typeName)
        {
            int start = typeName.IndexOf("Version=");
            if (start == -1)
            {
                return typeName;
            }
            int end = typeName.IndexOf(',', start + 1);
            if (end == -1)
            {
                start -= 2;
                return typeName.Substring(0, start);
            }
            end += 2;
            return typeName.Remove(start, end - start);
        }

        internal static Stream OpenRead(Uri uri)
        {
            Stream stream = null;
            PermissionSet permissions = new PermissionSet(PermissionState.Unrestricted);
            permissions.Assert();
            try
            {
                try
                {
                    // WebClient serves file URIs as well as web ones. Any failure is swallowed,
                    // and null is returned.
                    stream = new WebClient().OpenRead(uri.ToString());
                }
                catch (Exception)
                {
                }
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            return stream;
        }

        /// <summary>
        /// Restricts deserialization to the three types the license data consists of.
        /// </summary>
        private sealed class LicenseDataBinder : SerializationBinder
        {
            public override Type BindToType(string assemblyName, string typeName)
            {
                if (typeName == typeof(object[]).FullName)
                {
                    return typeof(object[]);
                }
                if (typeName == typeof(string).FullName)
                {
                    return typeof(string);
                }
                if (typeName == typeof(Hashtable).FullName)
                {
                    return typeof(Hashtable);
                }
                throw new SerializationException("Unexpected type in license data: " + typeName);
            }
        }
    }
}
