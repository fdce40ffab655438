using System.ComponentModel;

namespace Janus.Windows.TimeLine.Design.Designer
{
	/// <summary>
	/// Captions of the designer's tree nodes: the name of the owner's property that holds the value,
	/// or, for the TimeLine itself, its site name.
	/// </summary>
	internal static class DesignerDescriptions
	{
		internal static string GetDescription(object owner, object value)
		{
			if (value is Component && ((Component) value).Site != null)
				return ((Component) value).Site.Name;
			if (owner != null && value != null)
			{
				foreach (PropertyDescriptor property in TypeDescriptor.GetProperties(owner))
				{
					if (!property.PropertyType.IsValueType && property.GetValue(owner) == value)
						return property.Name;
				}
			}
			return value == null ? string.Empty : value.GetType().Name;
		}
	}
}
