using System;
using Janus.Windows.Common;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Converts between the Schedule's enumerations and the Janus.Windows.Common ones the
	/// IJanus* interfaces use; a value goes to the member of the same name, and one that has no
	/// such member (AlphaMode.Inherit) to the empty value.
	/// </summary>
	internal class StyleEnumMapper
	{
		private StyleEnumMapper()
		{
		}

		private static T Map<T>(Enum value, T empty)
		{
			foreach (string name in Enum.GetNames(value.GetType()))
			{
				if (Enum.IsDefined(typeof(T), name) && Enum.Parse(value.GetType(), name).Equals(value))
					return (T)Enum.Parse(typeof(T), name);
			}
			return empty;
		}

		internal static JanusAlphaMode ToJanus(AlphaMode value) { return Map(value, JanusAlphaMode.Empty); }
		internal static AlphaMode FromJanus(JanusAlphaMode value) { return Map(value, AlphaMode.Empty); }
		internal static JanusGradientMode ToJanus(BackgroundGradientMode value) { return Map(value, JanusGradientMode.Empty); }
		internal static BackgroundGradientMode FromJanus(JanusGradientMode value) { return Map(value, BackgroundGradientMode.Empty); }
		internal static JanusTriState ToJanus(TriState value) { return Map(value, JanusTriState.Empty); }
		internal static TriState FromJanus(JanusTriState value) { return Map(value, TriState.Empty); }
		internal static JanusConditionOperator ToJanus(ConditionOperator value) { return Map(value, JanusConditionOperator.Equal); }
		internal static ConditionOperator FromJanus(JanusConditionOperator value) { return Map(value, ConditionOperator.Equal); }
		internal static JanusLogicalOperator ToJanus(LogicalOperator value) { return Map(value, JanusLogicalOperator.None); }
		internal static LogicalOperator FromJanus(JanusLogicalOperator value) { return Map(value, LogicalOperator.None); }
	}
}
