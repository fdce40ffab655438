/*
 * Finds a saved license key for a type. The key may come from a license file named in the
 * application domain setup, or from a license table embedded as a manifest resource in the entry
 * assembly or in any loaded non-dynamic assembly. A table is a serialized object array: its first
 * element is the upper-case assembly name and its second a Hashtable from type names to keys. Type
 * names are matched after NormalizeTypeName removes one segment, and LicenseTableBinder limits
 * deserialization to a fixed set of types.
 */
using System;
using System.Reflection;
using System.Net;
using System.Collections;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.ComponentModel;
using System.Globalization;
using System.Security;
using System.Security.Permissions;
using System.IO;

namespace Janus.Windows.CalendarCombo
{
	 internal class SavedLicenseContext : LicenseContext
    {
        public override string GetSavedLicenseKey(Type type, Assembly resourceAssembly)
        {
            Uri uriForExecutingFile = null;
            if (resourceAssembly == null)
            {
                string licenseFile = AppDomain.CurrentDomain.SetupInformation.LicenseFile;
                FileIOPermission permission = new FileIOPermission(PermissionState.Unrestricted);
                // The assertion covers only the read of ApplicationBase and is reverted in the
                // finally block, even if that read throws.
                permission.Assert();
                string applicationBase;
                try
                {
                    applicationBase = AppDomain.CurrentDomain.SetupInformation.ApplicationBase;
                }
                finally
                {
                    CodeAccessPermission.RevertAssert();
                }
                if ((licenseFile != null) && (applicationBase != null))
                {
                    // A relative license file name is resolved against the application base.
                    uriForExecutingFile = new Uri(new Uri(applicationBase), licenseFile);
                }
            }
            // With no license file URI, the entry assembly is searched first and then every loaded
            // assembly, in load order.
            if (uriForExecutingFile == null)
            {
                resourceAssembly = Assembly.GetEntryAssembly();
                if (resourceAssembly != null)
                {
                    string savedLicenseKey = this.GetSavedLicenseKeyFromAssembly(type, resourceAssembly);
                    // An empty key counts as not found, so the search goes on.
                    if ((savedLicenseKey != null) && (savedLicenseKey.Length > 0))
                    {
                        return savedLicenseKey;
                    }
                }
                foreach (Assembly assembly2 in AppDomain.CurrentDomain.GetAssemblies())
                {
                    // Dynamic assemblies built with AssemblyBuilder have no file from which to
                    // derive the resource name, so they are skipped.
                    if (assembly2 is System.Reflection.Emit.AssemblyBuilder) continue;
                    {
                        string str2 = this.GetSavedLicenseKeyFromAssembly(type, assembly2);
                        if ((str2 != null) && (str2.Length > 0))
                        {
                            return str2;
                        }
                    }
                }
            }
            else
            {
                Stream manifestResourceStream = OpenLicenseFile(uriForExecutingFile);
                if (manifestResourceStream != null)
                {
                    string[] segments = uriForExecutingFile.Segments;
                    string resourceName = segments[segments.Length - 1];
                    // The assembly name is the text of the last URI segment up to the last
                    // occurrence of the string from b.a; if that string is absent, Substring
                    // throws ArgumentOutOfRangeException.
                    string assemblyName = resourceName.Substring(0, resourceName.LastIndexOf(b.a("ᒗ")));
                    return this.GetLicenseKey(type, assemblyName, manifestResourceStream);
                }
            }
            return null;
        }

        private string GetSavedLicenseKeyFromAssembly(Type type, Assembly resourceAssembly)
        {
            new FileIOPermission(PermissionState.Unrestricted).Assert();
            try
            {
                string localPath = new Uri(resourceAssembly.EscapedCodeBase, true).LocalPath;
                localPath = new FileInfo(localPath).Name;
                // The resource name is the assembly's file name plus a suffix from b.a; an
                // exact-case lookup is tried first, and a case-insensitive one only when that
                // fails.
                Stream resourceStream = resourceAssembly.GetManifestResourceStream(localPath + b.a("ᒗᓕᓒᓌᓎᓗᓜᓎᓜ"));
                if (resourceStream == null)
                {
                    resourceStream = findResourceStream(resourceAssembly, localPath + b.a("ᒗᓕᓒᓌᓎᓗᓜᓎᓜ"));
                }
                return this.GetLicenseKey(type, localPath, resourceStream);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
        }

        private string GetLicenseKey(Type type, string assemblyName, Stream stream)
        {
            Hashtable licenseTable = null;
            if (stream != null)
            {
                // The table is used only when its stored assembly name equals the upper-cased
                // assemblyName.
                licenseTable = this.LoadLicenseTable(stream, assemblyName.ToUpper(CultureInfo.InvariantCulture));
            }
            if (licenseTable != null)
            {
                string typeName1 = this.NormalizeTypeName(type.AssemblyQualifiedName);
                string assemblyQualifiedName = type.AssemblyQualifiedName;
                // A key whose normalized name matches is used in its original stored form to index
                // the table; if none matches, the type's full name is tried, and a missing key
                // yields null.
                foreach (object key in licenseTable.Keys)
                {
                    string fullName = key as string;
                    if (fullName == null)
                    {
                        continue;
                    }
                    fullName = this.NormalizeTypeName(fullName);
                    if ((string.Compare(typeName1, fullName, false, CultureInfo.InvariantCulture) == 0))
                    {
                        assemblyQualifiedName = key as string;
                        break;
                    }
                }
                return (string)licenseTable[assemblyQualifiedName];
            }
            return null;
        }

        private Stream findResourceStream(Assembly asm, string res)
        {
            CompareInfo invariantCulture = CultureInfo.InvariantCulture.CompareInfo;
            string[] manifestResourceNames = asm.GetManifestResourceNames();
            foreach (string text1 in manifestResourceNames)
            {
                // The first resource name that differs only in case replaces res; when none
                // matches, the lookup below uses res as given.
                if (invariantCulture.Compare(text1, res, CompareOptions.IgnoreCase) == 0)
                {
                    res = text1;
                    break;
                }
            }
            return asm.GetManifestResourceStream(res);
        }

        private Hashtable LoadLicenseTable(Stream stream, string targetAssemblyName)
        {
            IFormatter formatter = new BinaryFormatter();
            // The binder makes any type outside its list throw during Deserialize, and that
            // exception leaves this method.
            formatter.Binder = new LicenseTableBinder();
            new SecurityPermission(SecurityPermissionFlag.SerializationFormatter).Assert();
            object obj1;
            try
            {
                obj1 = formatter.Deserialize(stream);
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            // The result is returned only when the object is an array whose first element is the
            // expected name; its second element is then cast to Hashtable.
            if (obj1 is object[])
            {
                object[] objArray1 = (object[])obj1;
                if ((objArray1[0] is string) && (((string)objArray1[0]) == targetAssemblyName))
                {
                    return (Hashtable)objArray1[1];
                }
            }
            return null;
        }

        private string NormalizeTypeName(string t)
        {
            // Without the marker the name is returned unchanged; with it, the marker's segment is
            // removed up to and including the next comma and the character after it. Without a
            // later comma, everything from two characters before the marker onward is cut off.
            int index = t.IndexOf(b.a("ᒿᓎᓛᓜᓒᓘᓗᒦ"));
            if (index == -1)
            {
                return t;
            }
            int num2 = t.IndexOf(',', index + 1);
            if (num2 == -1)
            {
                index -= 2;
                return t.Substring(0, index);
            }
            num2 += 2;
            return t.Remove(index, num2 - index);
        }

        internal static Stream OpenLicenseFile(Uri P1)
        {
            Stream stream = null;
            PermissionSet set1 = new PermissionSet(PermissionState.Unrestricted);
            set1.Assert();
            try
            {
                // Any exception while opening the URI is swallowed, so the caller receives null
                // and moves on without a key.
                stream = new WebClient().OpenRead(P1.ToString());
            }
            catch (Exception)
            {
            }
            finally
            {
                CodeAccessPermission.RevertAssert();
            }
            return stream;
        }

        private sealed class LicenseTableBinder : SerializationBinder
        {
            /// <summary>
            /// Only the listed type names map to types, and the assembly name is ignored; every
            /// other name throws SerializationException.
            /// </summary>
            public override Type BindToType(string assemblyName, string typeName)
            {
                switch (typeName)
                {
                    case "System.Object":
                        return typeof(object);
                    case "System.Object[]":
                        return typeof(object[]);
                    case "System.String":
                        return typeof(string);
                    case "System.Collections.Hashtable":
                        return typeof(Hashtable);
                    case "System.Collections.IComparer":
                        return typeof(IComparer);
                    case "System.Collections.IHashCodeProvider":
                        return typeof(IHashCodeProvider);
                    case "System.Collections.IEqualityComparer":
                        return typeof(IEqualityComparer);
                }
                throw new SerializationException();
            }
        }

    }
}
