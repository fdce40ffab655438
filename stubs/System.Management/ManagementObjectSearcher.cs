// Stands in for System.Management, Windows Management Instrumentation (WMI), which Mono does not implement and these
// machines lack. Only the members that SRNetworkSetup's GetComputerName calls: a searcher for "SELECT * FROM
// <class>" whose Get answers Win32_OperatingSystem with this machine's operating system, its property CSName (the
// computer's name) read from the system. Property names are compared without case, as WMI does.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace System.Management
{
    public class ManagementObjectSearcher
    {
        private readonly string queryString;

        public ManagementObjectSearcher(string queryString)
        {
            this.queryString = queryString;
        }

        public ManagementObjectCollection Get()
        {
            Match query = Regex.Match(queryString, @"^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase);
            if (!query.Success)
                throw new NotSupportedException("Only SELECT * FROM <class> is answered here: " + queryString);
            string className = query.Groups[1].Value;
            if (string.Equals(className, "Win32_OperatingSystem", StringComparison.OrdinalIgnoreCase))
            {
                ManagementObject system = new ManagementObject();
                system.properties["CSName"] = Environment.MachineName;
                return new ManagementObjectCollection(new[] { system });
            }
            throw new NotSupportedException("The class " + className + " is not answered here.");
        }
    }

    public class ManagementObjectCollection : IEnumerable
    {
        private readonly ManagementObject[] objects;

        internal ManagementObjectCollection(ManagementObject[] objects)
        {
            this.objects = objects;
        }

        public IEnumerator GetEnumerator()
        {
            return objects.GetEnumerator();
        }
    }

    public class ManagementObject
    {
        internal readonly Dictionary<string, object> properties = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public object this[string propertyName]
        {
            get { return properties[propertyName]; }
        }
    }
}
