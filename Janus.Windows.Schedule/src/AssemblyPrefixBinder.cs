/*
 * Resolves types during deserialization by type name alone through Type.GetType, and only for
 * assembly names starting with "Solteza20Ap"; it returns null for any other assembly, and also
 * when the lookup throws (for example, a null assembly name).
 */
using System;
using System.Runtime.Serialization;

namespace Janus.Windows.Schedule
{
    internal class AssemblyPrefixBinder : SerializationBinder
    {
        public AssemblyPrefixBinder()
        {

        }
        public override Type BindToType(string assemblyName, string typeName)
        {
            try
            {
                if (assemblyName == "Solteza20Ap")
                {
                    return Type.GetType(typeName);
                }
                else if (assemblyName.StartsWith("Solteza20Ap"))
                {
                    return Type.GetType(typeName);
                }
                else
                {
                    return null;
                }
            }
            catch
            {
                return null;
            }
        }

    }

}
