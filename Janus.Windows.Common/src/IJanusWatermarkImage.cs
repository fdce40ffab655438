using System.Drawing;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a Janus watermark image.
	/// </summary>
	public interface IJanusWatermarkImage
	{
		/// <summary>
		/// Gets or sets the image.
		/// </summary>
		/// <value>The image.</value> 
		Image Image { get; set; }
	}
}
