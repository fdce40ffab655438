using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Drawing2D;
using System.Drawing.Design;
using System.Xml.Serialization;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security.Permissions;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.TimeLine.Design;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Layout converter.
	/// </summary>
	public class TimeLineLayoutConverter : TypeConverter
	{
		/// <inheritdoc />
		public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
			// Claiming InstanceDescriptor lets the designer's code serializer ask this converter
			// how to rebuild a TimeLineLayout in generated code.
			if (destinationType == typeof(InstanceDescriptor))
			{
				return true;
			}

			return base.CanConvertTo(context, destinationType);
		}

		/// <inheritdoc />
		public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
		{
			// The descriptor names the parameterless constructor with no arguments and isComplete
			// false, so the serializer creates an empty layout and then writes its properties
			// itself; Update runs first so those properties hold the layout's latest state.
			if (destinationType == typeof(InstanceDescriptor))
			{
				if (value != null)
				{
					// Update Layout to be serialized.
					((TimeLineLayout)value).Update();
				}

				// Serialize content.
				return new InstanceDescriptor(typeof(TimeLineLayout).GetConstructor(new Type[]{}), new object[]{}, false);
			}

			// Any other destination type gets the TypeConverter default behaviour.
			return base.ConvertTo(context, culture, value, destinationType);
		}
	}

	/// <summary>
	/// <b>[Internal]</b>
	/// Represents a collection of <see cref="TimeLineLayout" /> objects.
	/// </summary>
	public class TimeLineLayoutCollection : System.Collections.CollectionBase, IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// Each of the two constructors sets only one owner field: _owner for a top-level
		/// collection on a TimeLine, _parentLayout for the child collection of a layout.
		/// </summary>
		private TimeLineLayout _parentLayout;
		/// <summary>
		/// Set by a layout before its child layouts are read into this collection.
		/// </summary>
		internal bool MergeIntoCollection;
		private TimeLine _owner;

		#region IJanusXmlLayoutsSupport Members

		/// <summary>
		/// A null identifier and IsCollection true tell the layout reader and writer to treat this
		/// object as a list of entries rather than a named item.
		/// </summary>
		string IJanusXmlLayoutsSupport.Identifier { get { return null; } }
		bool IJanusXmlLayoutsSupport.IsCollection {	get { return true; }}

		/// <summary>
		/// Entries are read under a fixed prefix from b.a plus a running index starting at 0; the
		/// first missing index ends the loop, so with entries 0, 1 and 3 stored only 0 and 1 are
		/// loaded.
		/// </summary>
		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			this.Clear();
			int index = 0;
			PropertyValue property = info[b.a("ᒵᓊᓢᓘᓞᓝ") + index];
			while(property != null)
			{
				// The layout is added before its properties are read, so OnInsertComplete has
				// already given it an owner while it deserializes; the empty new layout also
				// passes OnInsert's checks that values read later might fail.
				TimeLineLayout layout = new TimeLineLayout();				
				Add(layout);
				property.DeserializeObject(layout);
				index++;
				property = info[b.a("ᒵᓊᓢᓘᓞᓝ") + index];
			}

			// The current layout is chosen only after every layout is loaded and owned. If several
			// are flagged IsCurrentLayout, the last one in the list wins.
			foreach (TimeLineLayout layout in this)
				if (layout.IsCurrentLayout)
					this.GetOwner().CurrentLayout = layout;
		}

		/// <summary>
		/// Entries are written with the same prefix and a 0-based index in list order, which is the
		/// sequence Deserialize reads back, so the order of layouts is kept.
		/// </summary>
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			int index = 0;
			foreach (TimeLineLayout layout in this)
			{
				info.AddValue(b.a("ᒵᓊᓢᓘᓞᓝ") + index, layout);
				index++;
			}
		}
		#endregion

		internal TimeLineLayoutCollection(TimeLine timeLine)
			: base()
		{
			this._owner = timeLine;
		}

		internal TimeLineLayoutCollection(TimeLineLayout parentLayout)
			: base()
		{
			this._parentLayout = parentLayout;
		}

		internal TimeLineLayout ParentLayout { get { return this._parentLayout; } }

		/// <summary>
		/// Root prefers the parent layout's control and GetOwner prefers _owner; because each
		/// constructor sets only one of the two fields, both return the same control.
		/// </summary>
		internal TimeLine Root()
		{
			return this._parentLayout != null ? this._parentLayout.GetOwnerControl() : this._owner;
		}

		internal TimeLine GetOwner()
		{
			if (this._owner != null)
				return this._owner;

			if (this._parentLayout != null)
				return this._parentLayout.GetOwnerControl();

			return null;
		}

		/// <summary>
		/// Adds a TimeLine layout to the collection.
		/// </summary>
		/// <param name="layout">The layout to be added.</param>
		public void Add(TimeLineLayout layout)
		{
			// Going through List runs CollectionBase's OnInsert checks and OnInsertComplete, so an
			// added layout is validated and then owned.
			this.List.Add(layout);
		}

		/// <summary>
		/// Adds a range of layouts to the collection.
		/// </summary>
		/// <param name="layouts">The layouts to be added.</param>
		public void AddRange(TimeLineLayout[] layouts)
		{
			// Layouts are added one at a time, so if one fails OnInsert the ones before it stay in
			// the collection.
			foreach (TimeLineLayout layout in layouts)
				this.Add(layout);
		}

		/// <inheritdoc />
		protected override void OnInsert(int index, object value)
		{
			// Checks run before the item enters the list, so a rejected layout leaves the
			// collection unchanged.
			if (value == null)
				throw new ArgumentNullException();

			// The exact-type comparison rejects subclasses of TimeLineLayout as well as unrelated
			// types.
			if (value.GetType() != typeof(TimeLineLayout))
				throw new ArgumentException();

			TimeLineLayout layout = (TimeLineLayout)value;
			
			// A layout can belong to only one collection at a time; it must be removed, which
			// clears its owner, before it can be added elsewhere.
			if (layout.GetOwner() != null)
				throw new InvalidOperationException();

			// Only a top-level collection, one with no parent layout, requires StandAlone layouts;
			// child collections accept any unowned layout.
			if (this._parentLayout == null && !layout.StandAlone)
				throw new InvalidOperationException(b.a("ᒸᓗᓕᓢᒉᓜᓝᓊᓗᓍᓊᓕᓘᓗᓎᒉᓕᓊᓢᓘᓞᓝᓜᒉᓌᓊᓗᒉᓋᓎᒉᓊᓍᓍᓎᓍᒉᓝᓘᒉᓝᓑᓎᒉᓛᓘᓘᓝᒉᓌᓘᓕᓕᓎᓌᓝᓒᓘᓗᒉᓘᓏᒉᓕᓊᓢᓘᓞᓝᓜᒗ"));
		}

		/// <inheritdoc />
		protected override void OnInsertComplete(int index, object value)
		{
			((TimeLineLayout)value).SetOwner(this);
			((TimeLineLayout)value).UpdateIncrementalLayout();
		}

		/// <summary>
		/// Removes a TimeLine layout.
		/// </summary>
		/// <param name="layout">TimeLine layout to be removed.</param>
		public void Remove(TimeLineLayout layout)
		{
			// Removal through List triggers OnRemoveComplete, which resets the current layout and
			// the owner.
			this.List.Remove(layout);
		}

		/// <inheritdoc />
		protected override void OnRemoveComplete(int index, object value)
		{
			// Reset current layout.
			TimeLine timeLine = this.Root();
			// The control's current layout is cleared when it is the removed one, so the control
			// never keeps a layout that this collection no longer holds.
			if (timeLine != null && timeLine.CurrentLayout == ((TimeLineLayout) value))
				timeLine.CurrentLayout = null;

			// Reset parent object.
			((TimeLineLayout)value).SetOwner(null);
		}

		/// <summary>
		/// Returns the first non-null result of GetCurrentLayout in list order, or null when no
		/// layout gives one or the collection is empty.
		/// </summary>
		internal TimeLineLayout ValidationLayout()
		{
			foreach (TimeLineLayout layout in this)
			{
				TimeLineLayout findLayout = layout.GetCurrentLayout();

				if (findLayout != null)
				{
					return findLayout;
				}
			}

			return null;
		}

		/// <inheritdoc />
		protected override void OnClear()
		{
			// OnClear runs before the list is emptied, so every layout is still enumerable here
			// and is detached; unlike Remove, the control's CurrentLayout is not reset.
			foreach (TimeLineLayout layout in this)
				layout.SetOwner(null);
		}

		/// <summary>
		/// Gets the index in the collection of the specified <see cref="TimeLineLayout"/>.
		/// </summary>
		/// <param name="layout">The TimeLine layout object to locate.</param>
		/// <returns>The index of the specified TimeLine layout object in the collection, if found; otherwise, -1.</returns>
		public int IndexOf(TimeLineLayout layout)
		{
			return this.List.IndexOf(layout);
		}

		/// <summary>
		/// Gets the layout at the specified index.
		/// </summary>
		public TimeLineLayout this[int index]
		{
			get
			{
				// A cast of the stored item; an index outside the list throws
				// ArgumentOutOfRangeException from the underlying list.
				return ((TimeLineLayout)(this.List[index]));
			}
		}

		/// <summary>
		/// Gets the layout with the specified key.
		/// </summary>
		public TimeLineLayout this[string key]
		{
			get
			{
				foreach (TimeLineLayout item in this)
				{
					// Keys compare case-insensitively and the first match in list order wins; when
					// nothing matches, the indexer throws instead of returning null, so
					// Contains(string) is the way to test first.
					if (string.Compare(item.Key, key, true) == 0)
					{
						return item;
					}
				}

				throw new ArgumentOutOfRangeException();
			}
		}

		/// <summary>
		/// Returns true if a layout with the specified instance exist in the collection.
		/// </summary>
		/// <param name="layout">The layout object to locate.</param>
		/// <returns>If the layout belongs to the collection returns true; otherwise false.</returns>
		public bool Contains(TimeLineLayout layout)
		{
			return this.List.Contains(layout);
		}

		/// <summary>
		/// Returns true if a layout with the specified Key exist in the collection.
		/// </summary>
		/// <param name="layoutKey">A string representing the layout key.</param>
		/// <returns>If a layout with the specified key belongs to the collection returns true; otherwise false.</returns>
		public bool Contains(string layoutKey)
		{
			// Uses the same case-insensitive comparison as the string indexer, so a true result
			// means that indexer will not throw for this key.
			foreach (TimeLineLayout layout in this)
                if (string.Compare(layout.Key, layoutKey, true) == 0)
					return true;

			return false;
		}
	}

	/// <summary>
	/// Finds a saved license key either in a license file named by the application domain setup or
	/// in a serialized table embedded as a manifest resource in the loaded assemblies.
	/// </summary>
	internal class JNSAN : LicenseContext
	{
		public override string GetSavedLicenseKey(Type type, System.Reflection.Assembly resourceAssembly)
		{
            // url is set only when no resource assembly is passed and both the setup's license
            // file and application base are present.
            Uri url = null;

			if (resourceAssembly == null)
			{
				string s = AppDomain.CurrentDomain.SetupInformation.LicenseFile;
				// File IO permission is asserted only around reading ApplicationBase, and the
				// finally block reverts it even if the read throws.
				FileIOPermission ioPermission = new FileIOPermission(PermissionState.Unrestricted);
				ioPermission.Assert();

				string baseDir;
				try
				{
					baseDir = AppDomain.CurrentDomain.SetupInformation.ApplicationBase;
				}
				finally
				{
					FileIOPermission.RevertAssert();
				}

				if (s != null && baseDir != null)
				{
					// A relative license file path is resolved against the application base
					// directory.
					url = new Uri(new Uri(baseDir), s);
				}
			}

			if (url == null)
			{
				// Without a license file, the passed resource assembly is replaced: the entry
				// assembly is tried first, then every loaded assembly.
				resourceAssembly = System.Reflection.Assembly.GetEntryAssembly();
				string str = null;

				if (resourceAssembly != null)
				{
					str = GetManifestKey(type, resourceAssembly);
				}

				// An empty key counts as not found, so the search goes on to the other assemblies.
				if (str != null && str.Length > 0)
				{
					return str;
				}

				foreach (System.Reflection.Assembly thisassembly in AppDomain.CurrentDomain.GetAssemblies())
				{
					 // Assemblies built in memory with AssemblyBuilder are skipped, since
					 // GetManifestKey needs a code base to name the resource.
					 if (!(thisassembly is System.Reflection.Emit.AssemblyBuilder))
					 {
						str = GetManifestKey(type, thisassembly);
						if (str != null && str.Length > 0)
						{
							return str;
						}
					 }
				}
			}
		   else
			{
                // DownloadResource returns null on any failure, in which case the method ends with
                // null.
                System.IO.Stream sm = DownloadResource(url);
			    if (sm != null)
			    {
					string[] segments = url.Segments;
					// The resource name is the last URL segment cut at the last occurrence of the
					// b.a separator; the table inside must carry that name.
					string name = segments[segments.Length - 1];
					string resource_name = name.Substring(0, name.LastIndexOf(b.a("ᒗ")));
					return GetManifestKey(type, resource_name, sm);
                }
            }
			return null;
		}

		/// <summary>
		/// Names the resource after the assembly's file name plus a suffix from b.a, trying an
		/// exact-name lookup first and a case-insensitive one second.
		/// </summary>
		private string GetManifestKey(Type c, System.Reflection.Assembly d)
		{
			FileIOPermission ioPermission = new FileIOPermission(PermissionState.Unrestricted);
			ioPermission.Assert();
			try
			{
                var absoluteFilePath = new Uri(d.EscapedCodeBase, true).LocalPath;

				// FileInfo.Name keeps only the file name and extension of the local code base
				// path.
				absoluteFilePath = new System.IO.FileInfo(absoluteFilePath).Name;
				System.IO.Stream sm = d.GetManifestResourceStream(absoluteFilePath + b.a("ᒗᓕᓒᓌᓎᓗᓜᓎᓜ"));

				if (sm == null)
				{
					sm = FindComplexResource(d, absoluteFilePath + b.a("ᒗᓕᓒᓌᓎᓗᓜᓎᓜ"));
				}
				// sm can still be null here; the next overload then returns null.
				return GetManifestKey(c, absoluteFilePath, sm);
			}
			finally
			{
				FileIOPermission.RevertAssert();
			}
		}

		/// <summary>
		/// The table is read only from a non-null stream whose header matches the resource name;
		/// the type is then looked up by its assembly-qualified name with the version part removed
		/// on both sides.
		/// </summary>
		private string GetManifestKey(Type c, string resourceName, System.IO.Stream serializedLicenseKeyStream)
		{
			System.Collections.Hashtable table = null;
			if (serializedLicenseKeyStream != null)
			{
				// The name is upper-cased with the invariant culture, so the header stored in the
				// resource must be upper case to match.
				table = ReadEmbeddedLicenseKeyTable(serializedLicenseKeyStream, resourceName.ToUpper(System.Globalization.CultureInfo.InvariantCulture));
			}

			if (table != null)
			{
				// lets check if this type is in!
				string name = TrimTypeName(c.AssemblyQualifiedName);
				string typename = c.AssemblyQualifiedName;
				
				foreach(object key in table.Keys)
				{
					string t = key as string;
					if (t != null)
					{
						t = TrimTypeName(t);
						// The comparison is case-sensitive; a matching key replaces typename so
						// the table is indexed with the key's stored spelling.
						if(string.Compare(name, t, false, System.Globalization.CultureInfo.InvariantCulture) == 0)
						{
							typename = key as string;
							break;
						}
					}
				}

				// If no key matched, the full assembly-qualified name including the version is
				// tried, and a missing entry gives null.
				return table[typename] as string;
			}
			return null;
		}

		/// <summary>This method looks up a resource in the manifest
		/// of an assembly by a case-insensitive name comparison and
		/// returns the stream of the resource to the caller.</summary>
		private System.IO.Stream FindComplexResource(System.Reflection.Assembly d, string baseName)
		{
			System.Globalization.CompareInfo comparer = System.Globalization.CultureInfo.InvariantCulture.CompareInfo;
			string[] names = d.GetManifestResourceNames();

			// When nothing matches, baseName stays unchanged and GetManifestResourceStream returns
			// null for the missing resource.
			foreach (string n in names)
			{
				if (comparer.Compare(n, baseName, System.Globalization.CompareOptions.IgnoreCase) == 0)
				{
					baseName = n;
					break;
				}
			}

			return d.GetManifestResourceStream(baseName);
		}

		/// <summary>This method reads a hashtable from the specified
		/// stream, which has been encoded with BinaryFormatter.</summary>
		private System.Collections.Hashtable ReadEmbeddedLicenseKeyTable(System.IO.Stream s, string rn)
		{
			// The binder accepts only the types in LicenseTableBinder.AllowedTypes; PermitOnly and
			// Assert are both undone in the finally block whatever Deserialize does.
			System.Runtime.Serialization.IFormatter formatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
			formatter.Binder = new LicenseTableBinder();
			(new System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)).PermitOnly();
			(new System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityPermissionFlag.SerializationFormatter)).Assert();

			object o;
			try
			{
				o = formatter.Deserialize(s);
			}
			finally
			{
				System.Security.CodeAccessPermission.RevertAssert();
				System.Security.CodeAccessPermission.RevertPermitOnly();
			}

			// The expected payload is an object array holding the resource name as a string
			// followed by the key table; any other shape gives null.
			if (o is object[])
			{
				object[] obj = (object[])o;
				if (obj[0] is string && (string)obj[0] == rn)
				{
					return (System.Collections.Hashtable)obj[1];
				}
			}
			return null;
		}

		/// <summary>
		/// Removes the version marker from b.a and everything after it up to and including the next
		/// comma and the following space, so keys from different versions compare equal.
		/// </summary>
		private string TrimTypeName(string s)
		{
			int verIndex = s.IndexOf(b.a("ᒿᓎᓛᓜᓒᓘᓗᒦ"));
			if (verIndex == -1)
			{
				// well, we didn't find a version, it's already stripped.
				return s;
			}

			// Searching starts after the marker so the comma found belongs to the version part.
			// For example, with the marker at 20 and the next comma at 35, commaIndex becomes 37
			// and Remove(20, 17) drops characters 20 through 36.
			int commaIndex = s.IndexOf(',', verIndex + 1);
			if (commaIndex == -1)
			{
				// there wasn't a comma therefore this must be the last key
				verIndex -= 2; // ", Ver..." needs to be trimmed!
				return s.Substring(0, verIndex);
			}

			commaIndex += 2; // we have to fix up the comma as well
			return s.Remove(verIndex, commaIndex - verIndex);
		}

		/// <summary>
		/// Everything is asserted only for the download; any exception yields null, and the caller
		/// owns the returned stream.
		/// </summary>
		internal static System.IO.Stream DownloadResource(Uri url)
		{
			System.IO.Stream result = null;

			System.Security.PermissionSet set = new System.Security.PermissionSet(PermissionState.Unrestricted);
			set.Assert();
			try
			{
				result = new System.Net.WebClient().OpenRead(url.ToString());
			}
			catch (Exception)
			{

			}
			finally
			{
				System.Security.CodeAccessPermission.RevertAssert();
			}

			return result;
		}

		/// <summary>Restricts the license key table to the types it is made of.</summary>
		private sealed class LicenseTableBinder : System.Runtime.Serialization.SerializationBinder
		{
			/// <summary>
			/// Types are matched by FullName only; the assembly name passed to BindToType is
			/// ignored.
			/// </summary>
			private static readonly Type[] AllowedTypes = new Type[]
			{
				typeof(System.Collections.Hashtable),
				typeof(object[]),
				typeof(string),
				typeof(object),
				typeof(System.Collections.IComparer),
				typeof(System.Collections.IHashCodeProvider),
				typeof(System.Collections.IEqualityComparer)
			};

			public override Type BindToType(string assemblyName, string typeName)
			{
				foreach (Type allowed in AllowedTypes)
				{
					if (allowed.FullName == typeName)
						return allowed;
				}

				// Any type outside the list makes Deserialize fail with this exception.
				throw new System.Runtime.Serialization.SerializationException();
			}
		}
	}

	/// <summary>
	/// Provides a custom licensing implementation for the TimeLine control.
	/// </summary>
	public class TimeLineLicenseProvider : LicenseProvider
	{
		/// <summary>
		/// Types whose about box has already been shown in this process; created lazily on first
		/// use.
		/// </summary>
		private static System.Collections.ArrayList _showAboutBox;

		/// <summary>
		/// A public default constructor so that TimeLineLicenseProvider can be instantiated by the licensing licenseManager.
		/// </summary>
		public TimeLineLicenseProvider()
		{
		}

		/// <summary>
		/// The text goes to JNSD once per type, because the type is recorded after the call and
		/// later calls return early.
		/// </summary>
		internal static void ShowAboutBox(Type type)
		{
			if (_showAboutBox != null)
			{
				if (_showAboutBox.Contains(type)) return;
			}
			else
				_showAboutBox = new System.Collections.ArrayList();

			JNSD tmp = new JNSD();
			tmp.a(b.a("ᒽᓑᓒᓜᒉᓊᓙᓙᓕᓒᓌᓊᓝᓒᓘᓗᒉᓒᓜᒉᓞᓜᓒᓗᓐᒉᓊᓗᒉᓞᓗᓊᓞᓝᓑᓘᓛᓒᓣᓎᓍᒉᓌᓘᓙᓢᒉᓘᓏᒉᒳᓊᓗᓞᓜᒉ") + type.Name + b.a("ᒉᓌᓘᓗᓝᓛᓘᓕᒗ"));
			_showAboutBox.Add(type);
		}

		internal static void Throw(Type type, object instance)
		{
			// Always throws; the message includes the licensed type's full name.
			throw new LicenseException(type, instance, b.a("ᒬᓘᓞᓕᓍᓗᒐᓝᒉᓐᓎᓝᒉᓍᓎᓜᓒᓐᓗᒖᓝᓒᓖᓎᒉᓕᓒᓌᓎᓗᓜᓎᒉᓏᓘᓛᒉᒐ") + type.FullName +b.a("ᒐᑳᑶᒽᓛᓒᓊᓕᒉᓙᓎᓛᓒᓘᓍᒉᓑᓊᓜᒉᓎᓡᓙᓒᓛᓎᓍᒗ"));
		}

        /// <summary>
        /// The four pieces are joined in the order 1, 3, 2, 4, the same order
        /// TimeLineLicense.LicenseKey uses, so a key saved at design time equals what runtime
        /// expects.
        /// </summary>
        private string Embedded()
        {
            string s1 = b.a("ᓕᓔᓓᓜᓗᓑᓡᓎᓛ");
            string s2 = b.a("ᓓᓜᓠᓚᓗᓔᓐᓑᓟ");
            string s3 = b.a("ᓏᓍᓣᓡᓙᓢᓝᓑᓔ");
            string s4 = b.a("ᓋᓠᓡᓝᓙᓎᓊᓍᓏ");

            return s1 + s3 + s2 + s4;
        }

        private string Embedded3()
        {
			return b.a("ᒪᒡᒯᒜᒙᒛᒝᒮᒖᒮᒠᒝᒜᒖᒝᓋᒛᒞᒖᒢᒞᒮᒡᒖᒭᒙᒛᒢᒜᒛᒟᒪᒡᒡᒛᒪ");
        }

		/// <summary>
		/// Overrides the GetLicense method of the LicenseProvider class and creates an instance of the TimeLineLicense class.
		/// </summary>
		/// <param name="context">An applicable LicenseContext.</param>
		/// <param name="type">The Type of the licensed object.</param>
		/// <param name="instance">An Instance of the control.</param>
		/// <param name="allowExceptions">Indicates whether an exceptions is allowed to occur inside this method.</param>
		public override License GetLicense(LicenseContext context, Type type, object instance, bool allowExceptions)
		{
            // At run time a saved key matching Embedded gives a full license straight away;
            // otherwise the registry is checked, and failing that a trial license decides what
            // happens.
            bool designTime = context.UsageMode == LicenseUsageMode.Designtime;

            TimeLineLicense license = null;

            if (designTime == false)
            {
				// A null resource assembly is passed, which for JNSAN means the license file is
				// tried before embedded resources.
				string key = context.GetSavedLicenseKey(type, null);

                if (key != null && key == this.Embedded())
                    license = new TimeLineLicense(this, type, false, designTime);
            }

			if (license == null)
			{
				//Look for key in the registry
				Microsoft.Win32.RegistryKey rkey = null;
				try
				{
                    // Failures opening the key are swallowed, leaving rkey null, which leads to a
                    // trial license.
                    rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(b.a("ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + this.Embedded3());
				}
				catch
				{
				}
                // The key's default value must equal Embedded for a full license; a missing value
                // or any other value gives a trial.
                if (rkey != null && rkey.GetValue(b.a("")) != null && this.Embedded().CompareTo(rkey.GetValue(b.a(""))) == 0)
                    license = new TimeLineLicense(this, type, false, designTime);

				else
					license = new TimeLineLicense(this, type, true, designTime);

				// Only trial licenses carry a LicenseParser, so Provider is read only inside this
				// branch.
				if (license.IsTrial)
				{
					if (designTime)
					{
						if (license.Provider.Expiration)
						{
							// At design time an expired trial throws when exceptions are allowed
							// and otherwise returns null.
							if (allowExceptions)
							{
								Throw(type, this);
							}
							else
							{
								license = null;
							}
						}
						else if (license.Provider.DetFlag)
						{
                            JNSD jns = new JNSD();
							jns.a(license.Provider.ExpiredText);
						}
					}
					else if (!license.Provider.IsValid || license.Provider.Expiration)
					{
						// At run time an invalid or expired trial still returns the license but
						// passes the type to ShowAboutBox.
						ShowAboutBox(type);
					}
				}

				// A full license found at design time saves its key into the context so the built
				// application finds it at run time.
				if (designTime && license != null && !license.IsTrial)
				{
					context.SetSavedLicenseKey(type, license.LicenseKey);
				}
			}

			// Null is returned only for an expired design-time trial when exceptions are not
			// allowed.
			return license;
		}

		internal class TimeLineLicense : License
		{
			private TimeLineLicenseProvider _owner;
			private Type _type;
			private bool _isTrial;
			internal LicenseParser Provider {get {return this._provider;}}
			private LicenseParser _provider;
			private bool _designTime = false;
			internal bool DesignTime {get {return this._designTime;}}

			public TimeLineLicense(TimeLineLicenseProvider owner, Type type, bool trial, bool designTime)
			{
				this._owner = owner;
				this._type = type;
				this._isTrial = trial;
				this._designTime = designTime;

				// Provider stays null for full licenses, so callers must check IsTrial before
				// using it.
				if (trial)
					this._provider = new LicenseParser(designTime);
			}
			public override string LicenseKey
			{
				get
				{
					// A trial has an empty key; GetLicense never saves it because it only saves
					// non-trial keys.
					if (this._isTrial) return "";
                    string s1 = b.a("ᓕᓔᓓᓜᓗᓑᓡᓎᓛ");
                    string s2 = b.a("ᓓᓜᓠᓚᓗᓔᓐᓑᓟ");
                    string s3 = b.a("ᓏᓍᓣᓡᓙᓢᓝᓑᓔ");
                    string s4 = b.a("ᓋᓠᓡᓝᓙᓎᓊᓍᓏ");

                    return s1 + s3 + s2 + s4;
				}
			}

			/// <summary>
			/// Holds no unmanaged resources, so there is nothing to release.
			/// </summary>
			public override void Dispose()
			{
			}

			internal bool IsTrial { get { return this._isTrial; } }
		}

		/// <summary>
		/// Keeps trial state in the default value of a registry key, 36 characters long, read when
		/// constructed and written back with updated fields.
		/// </summary>
		internal class LicenseParser
		{
			private bool _isInDevMode;
			private bool _isValid;
			private bool _expired;
			private DateTime _dateC;
			private DateTime _dateL;
			private int _daysInterval;
			private bool _dateFlag = true;

			internal LicenseParser(bool designTime) 
			{
				this._isInDevMode = designTime;
				this._isValid = false;
				this._expired = false;
				this._dateC = DateTime.Today;
				this._dateL = DateTime.Today;
				// Sixty is the limit both counters are checked against in ParseString and
				// ExpiredText.
				this._daysInterval = 60;
				this.ParseRegistry();
			}

            /// <summary>
            /// Builds the value treated as a fresh start; ParseRegistry compares the stored value
            /// with it case-insensitively.
            /// </summary>
            private string GetStringToday()
            {
                string s = b.a("ᓝᓛᓔᓕᓖᓎᓍᓜᓡ");
                string s1 = b.a("ᓖᓗᓚᓠᓊᓝᓢᓔᓏ");
                string s2 = b.a("ᓣᓙᓘᓝᓡᓑᓓᓜᓣ");
                string s3 = b.a("ᓐᓍᓜᓟᓌᓙᓕᓔᓜ");

                return s + s2 + s1 + s3;
            }

			internal string ExpiredText
			{
				get 
				{
					// Both figures are 60 minus a counter; for example, _daysInterval 15 and
					// _intDaysL 20 show 45 and 40.
					return b.a("ᓂᓘᓞᒉᓑᓊᓟᓎᒉ") + (60 - this._daysInterval) + b.a("ᒉᓞᓜᓊᓐᓎᒉᓍᓊᓢᓜᒉᓘᓛᒉ") + (60 - this._intDaysL) + b.a("ᒉᓌᓊᓕᓎᓗᓍᓊᓛᒉᓍᓊᓢᓜᒉᓕᓎᓏᓝᒉᓝᓘᒉᓝᓎᓜᓝᒉᓝᓑᓎᒉᓌᓘᓗᓝᓛᓘᓕᒗ");
				}
			}

			internal bool DesignTime{get{return this._isInDevMode;}}
			internal bool IsValid {get{return this._isValid;}}
			internal bool Expiration{get {return this._expired;}}
			internal DateTime DateC {get{return this._dateC;}}
			internal DateTime DateL {get{return this._dateL;}}
			internal int DaysInterval{get {return this._daysInterval;}}
			internal bool DetFlag {get{return this._dateFlag;}}
			internal int Intdays {get{return this._intDaysL;}}
			private int _intDaysL = 0;

			/// <summary>
			/// Reads two dates from fixed positions, a two-digit usage count from positions 10 and
			/// 23, and an expiry flag from position 30.
			/// </summary>
			private void ParseString(string s)
			{
				this._dateC = this.GetDateFromString(s, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
				this._dateL = this.GetDateFromString(s, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);

				string s2 = s.Substring(10, 1) + s.Substring(23, 1);

				char[] c = s2.ToCharArray();

				this._daysInterval = 61;

				try
				{
					// Each count character minus 102 is a digit; codes 103 and 106 give 1 * 10 + 4
					// = 14. If this fails, the count stays 61, which marks the value as expired
					// below.
					int i1 = (int)c[0] - (int)102;
					int i2 = (int)c[1] - (int)102;

					this._daysInterval = i1 * 10 + i2;
				}
				catch
				{
				}
				// Only the exact character from b.a at position 30 means not expired; anything
				// else is treated as expired.
				if (s.Substring(30, 1) == b.a("ᓠ"))
				{
					this._expired = false;
				}
				else
				{
					this._expired = true;
				}
				// True when the last stored use was not today, so the first use on a new day is
				// counted.
				this._dateFlag = this._dateL != DateTime.Today;

				if (this._expired == false)
				{
					// _intDaysL is the number of whole calendar days since the start date _dateC.
					TimeSpan diff = DateTime.Today.Subtract(this._dateC);

					this._intDaysL = 61;

					try
					{
						this._intDaysL = (int)diff.TotalDays;
					}
					catch
					{
					}
					// The usage count grows by one once per new day; for example, 60 becomes 61.
					if (this._dateFlag) this._daysInterval = this._daysInterval + 1;

					// Either counter above 60 marks the trial expired.
					if (this._daysInterval > 60 || this._intDaysL > 60)
					{
						this._expired = true;
					}
				}
			}

			/// <summary>
			/// The inverse of ParseString using the same position arrays and offsets, except that
			/// the second date is always today, so the next read sees today as the last use.
			/// </summary>
			private string GetStringFromParse(string s)
			{
				char[] c = s.ToCharArray();

				c = this.SetDateToCharArray(c, this._dateC, new int[] { 12, 25, 3, 8, 33, 11, 28, 5 }, 99);
				c = this.SetDateToCharArray(c, DateTime.Today, new int[] { 34, 22, 6, 4, 15, 29, 19, 16 }, 109);

				// The count is split into tens and units; 14 gives 1 and 4, stored as codes 103
				// and 106.
				int i1 = this._daysInterval / 10;
				int i2 = this._daysInterval - (i1 * 10);

				c[10] = (char)((int)i1 + (int)102);
				c[23] = (char)((int)i2 + (int)102);

				// Code 109 marks expired and 119 not expired; ParseString treats any character
				// other than its b.a value as expired.
				if (this._expired == true)
					c[30] = (char)109;
				else
					c[30] = (char)119;

				return new string(c);
			}

			/// <summary>
			/// Gathers one character per position, subtracts su from each and combines the eight
			/// results into year, month and day digits; any value that is not a valid date falls
			/// back to 1 January of year 1.
			/// </summary>
			private DateTime GetDateFromString(string s, int[] ind, int su)
			{
				string s2 = b.a("");
				int i;
				for (i = 0; i < ind.Length; i++)
				{
					s2 = s2 + s.Substring(ind[i], 1);
				}

				char[] c = s2.ToCharArray();

				for (i = 0; i < c.Length; i++)
				{
					c[i] = (char)((int)c[i] - su);
				}
				int y = 0;
				try
				{
					int y1 = (int)c[0];
					int y2 = (int)c[1];
					int y3 = (int)c[2];
					int y4 = (int)c[3];

					// Four year digits are weighted 1000, 100, 10 and 1, month and day use two
					// digits each.
					y = y1 * 1000 + y2 * 100 + y3 * 10 + y4;
				}
				catch
				{
				}
				int m = 0;
				try
				{
					int m1 = (int)c[4];
					int m2 = (int)c[5];

					m = m1 * 10 + m2;
				}
				catch
				{
				}
				int d = 0;
				try
				{
					int d1 = (int)c[6];
					int d2 = (int)c[7];

					d = d1 * 10 + d2;
				}
				catch
				{
				}
				try
				{
					return new DateTime(y, m, d);
				}
				catch 
				{
					return new DateTime(1, 1, 1);
				}
			}

			private char[] SetDateToCharArray(char[] c, DateTime dt, int[] ind, int su)
			{
				// Formats the date with a format string from b.a; every character must be a digit
				// because int.Parse throws otherwise.
				string s = dt.ToString(b.a("ᓢᓢᓢᓢᒶᒶᓍᓍ"));
				char[] c1 = s.ToCharArray();
				for (int i = 0; i < c1.Length; i++)
				{
					// Each digit is shifted by su, the same offset GetDateFromString subtracts, so
					// the date reads back unchanged.
					int i1 = int.Parse(c1[i].ToString());
					c1[i] = (char)((int)i1 + (int)su);
				}
				int j = 0;

				for (int i = 0; i < ind.Length; i++)
				{
					// The shifted digits are written at the positions in ind, overwriting the
					// characters already there.
					c[ind[i]] = c1[j];
					j++;
				}

				return c;
			}

			/// <summary>
			/// Opens the key for writing; a missing key gives a fresh, valid state at design time
			/// and an invalid one at run time.
			/// </summary>
			private void ParseRegistry()
			{
                string s = b.a("ᒬᒝᒫᒠᒙᒙᒝᒢᒖᒠᒚᒬᒞᒖᒝᒠᒙᒞᒖᒫᒠᒮᒫᒖᒜᒯᒡᒝᒞᒞᒞᒭᒯᒢᒟᒭ");
				Microsoft.Win32.RegistryKey rkey = null;
				string k = this.GetStringToday();
                try
                {
					rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(b.a("ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + s, true);
                }
                catch
                {
                }

				if (rkey == null)
				{
					if (this._isInDevMode == true)
					{
						this._expired = false;
						this._dateC = DateTime.Today;
						this._dateL = DateTime.Today;
						this._daysInterval = 1;
						this._intDaysL = 1;
						this._dateFlag = true;
						this._isValid = true;
					}
					else
					{
						this._isValid = false;
					}
				}
				else
				{
					// The default value is read, with the fresh-start value used if it is absent.
					k = (string)rkey.GetValue(b.a(""), this.GetStringToday());

					// A value of any length other than 36 is treated as expired without parsing.
					if (k == null || k.Length != 36)
					{
						this._expired = true;
					}
					else if (string.Compare(k, this.GetStringToday(), true) == 0)
					{
						this._expired = false;
						this._dateC = DateTime.Today;
						this._dateL = DateTime.Today;
						this._daysInterval = 1;
						this._intDaysL = 1;
						this._dateFlag = true;
						this._isValid = true;
					}
					else
					{
						this.ParseString(k);

						this._isValid = true;
					}
				}
				// State is written back only at design time or when valid, so at run time a
				// missing key is never created.
				if (this._isInDevMode == true || this._isValid == true)
				{
					if (rkey == null)
					{
						rkey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(b.a("ᒵᓒᓌᓎᓗᓜᓎᓜᓅ") + s);
					}
					if (rkey != null)
					{
						// The value read, or the fresh-start value, is used as the template; the
						// date, count and flag positions are overwritten with the current state.
						rkey.SetValue(null, this.GetStringFromParse(k));
						rkey.Flush();
						rkey.Close();
					}

				}
			}
		}
	}
}
