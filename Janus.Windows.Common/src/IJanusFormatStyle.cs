using System.Drawing;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines the supported features for a format style.
	/// </summary>
	public enum FormatStyleSupportedFeature
	{
        /// <summary>
        /// Font
        /// </summary>
		Font,
        /// <summary>
        /// FontName
        /// </summary>
		FontName,
        /// <summary>
        /// FontSize
        /// </summary>
		FontSize,
        /// <summary>
        /// FontStyles
        /// </summary>
		FontStyles,
        /// <summary>
        /// TextAlignment
        /// </summary>
		TextAlignment,
        /// <summary>
        /// LineAlignment
        /// </summary>
		LineAlignment,
        /// <summary>
        /// Appearance
        /// </summary>
		Appearance,
        /// <summary>
        /// BackgroundImage
        /// </summary>
		BackgroundImage,
        // The features ButtonBar's format style (004) answers for in its Supports.
        Alpha,
        BackColor,
        ForeColor,
        ForeColorAlphaMode,
        // The feature Schedule's format style (001) answers for in its Supports.
        BackColorAlpha,
        // The feature TimeLine's format style (009) answers for in its Supports.
        Visual,
        // The features ExplorerBar's format style (002) answers for in its Supports.
        AlphaMode,
        BackColorGradient,
        BackGround,
        ImageAndTextAlignment
	}

	/// <summary>
	/// Represents the format style of a field value.
	/// </summary>
	public interface IJanusFormatStyle
	{
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusControl Owner { get; }
		
		/// <summary>
		/// Resets this format style to its default values.
		/// </summary>
		void Reset();
		
		/// <summary>
		/// Gets the name.
		/// </summary>
		/// <value>The name.</value>
		string Name { get; }
		
		/// <summary>
		/// Gets the alpha.
		/// </summary>
		/// <value>The alpha.</value>
		int Alpha { get; } 
		
		/// <summary>
		/// Gets or sets the color of the background.
		/// </summary>
		/// <value>The color of the background.</value>
		Color BackColor { get; set; }
		
		/// <summary>
		/// Gets or sets the color of the background gradient.
		/// </summary>
		/// <value>The color of the background gradient.</value>
		Color BackColorGradient { get; set; }

		/// <summary>
		/// Gets or sets the background gradient mode.
		/// </summary>
		JanusGradientMode BackgroundGradientMode { get; set;}
		
		/// <summary>
		/// Gets or sets the back color alpha mode.
		/// </summary>
		JanusAlphaMode BackColorAlphaMode { get; set; }

		/// <summary>
		/// Gets or sets the color of the fore.
		/// </summary>
		/// <value>The color of the fore.</value>
		Color ForeColor { get; set; }

		/// <summary>
		/// Gets or sets the fore color alpha mode.
		/// </summary>
		JanusAlphaMode ForeColorAlphaMode { get; set; }

		/// <summary>
		/// Determines whether the specified feature is supported.
		/// </summary>
		/// <param name="feature">The feature.</param>
		/// <returns>true, if the specified feature is supported, false otherwise;</returns>
		bool Supports(FormatStyleSupportedFeature feature);

		/// <summary>
		/// Gets or sets the font.
		/// </summary>
		/// <value>The font.</value>
		Font Font { get; set; }

		/// <summary>
		/// Gets or sets the appearance.
		/// </summary>
		/// <value>The appearance.</value>
		JanusAppearance Appearance { get; set; }

		/// <summary>
		/// Gets or sets the background image.
		/// </summary>
		/// <value>The background image.</value>
		Image BackgroundImage { get; set; }

		/// <summary>
		/// Gets or sets the image horizontal alignment.
		/// </summary>
		/// <value>The image horizontal align.</value>
		JanusImageHorizontalAlignment ImageHorizontalAlign { get; set; }

		/// <summary>
		/// Gets or sets the image vertical alignment.
		/// </summary>
		/// <value>The image vertical align.</value>
		JanusImageVerticalAlignment ImageVerticalAlign { get; set; }

		/// <summary>
		/// Gets or sets the background image draw mode.
		/// </summary>
		/// <value>The background image draw mode.</value>
		JanusBackgroundImageDrawMode BackgroundImageDrawMode { get; set; }

		/// <summary>
		/// Gets or sets whether the font is bold.
		/// </summary>
		JanusTriState FontBold { get; set; }
        
		/// <summary>
		/// Gets or sets whether the font is italic.
		/// </summary>
		JanusTriState FontItalic { get; set; }
        
		/// <summary>
		/// Gets or sets whether the font has strike out.
		/// </summary>
		JanusTriState FontStrikeout { get; set; }
        
		/// <summary>
		/// Gets or sets a value indicating whether the font is underline.
		/// </summary>
		JanusTriState FontUnderline { get; set; }
        
		/// <summary>
		/// Gets or sets the name of the font.
		/// </summary>
		/// <value>The name of the font.</value>
		string FontName { get; set; }
        
		/// <summary>
		/// Gets or sets the size of the font.
		/// </summary>
		/// <value>The size of the font.</value>
		float FontSize { get; set; }

        
		/// <summary>
		/// Gets or sets the text alignment.
		/// </summary>
		/// <value>The text alignment.</value>
		JanusTextAlignment TexAlignment { get; set; }
        
		/// <summary>
		/// Gets or sets the line alignment.
		/// </summary>
		/// <value>The line alignment.</value>
		JanusTextAlignment LineAlignment { get; set; }

		/// <summary>
		/// Gets the name of the predefined style from <see cref="IJanusControl.PredefinedFormatStyles"/>.
		/// </summary>
		object PredefinedStyle { get; }				

		/// <summary>
		/// Gets or sets the blend.
		/// </summary>
		/// <value>The blend.</value>
		float Blend { get; set; }

		/// <summary>
		/// Gets or sets the blend gradient.
		/// </summary>
		/// <value>The blend gradient.</value>
		float BlendGradient { get; set; }
	}
}
