namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Names of the layout entries the TimeLine reads and stores by property name.
	/// </summary>
	internal static class PropNames
	{
		internal const string Font = "Font";
		internal const string VisualBuilder = "VisualBuilder";
		internal const string WatermarkImage = "WatermarkImage";
		internal const string HierarchicalResourceViewStyle = "HierarchicalResourceViewStyle";
		internal const string VisualStyle = "VisualStyle";
		internal const string TimeLine = "TimeLine";
	}

	/// <summary>
	/// Texts the TimeLine's parts start with.
	/// </summary>
	internal static class ManagerStrings
	{
		internal const string None = "";
	}
}
