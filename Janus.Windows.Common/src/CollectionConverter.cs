namespace Janus.Windows.Common
{
	/// <summary>
	/// Type converter of the Janus collections (named by TimeLineFilterConditionCollection in
	/// 009): shows a collection as "(Collection)" in the property grid, as the framework's
	/// converter does.
	/// </summary>
	public class CollectionConverter : System.ComponentModel.CollectionConverter
	{
	}
}
