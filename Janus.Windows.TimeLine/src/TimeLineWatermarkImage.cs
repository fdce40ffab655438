/*
 * Holds the watermark settings of a TimeLine and paints the image semi-transparently behind its
 * content. The image, wash mode, wash color and mask color setters rebuild a cached recolored
 * bitmap through UpdateBitmap, and a system color change on the TimeLine does the same. The Size,
 * alignment and alpha setters only repaint. DrawImage draws the cached bitmap when there is one
 * and the raw image otherwise, scaled to Size or to the image size and placed by ImageAlign.
 * Layout serialization writes only values that differ from their defaults, and Deserialize
 * restores them and then rebuilds the bitmap.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Drawing.Design;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.TimeLine
{
	/// <summary>
	/// Lets the designer configure the watermark image.
	/// </summary>
	public class TimeLineWatermarkImage : IJanusXmlLayoutsSupport, IJanusWatermarkImage
	{
		TimeLine topicBreak;
		Image image;
		Size size = Size.Empty;
		ContentAlignment imageAlign = ContentAlignment.BottomRight;
		WashMode washMode = WashMode.System;
		int alpha = 76;
		Color washColor = Color.Empty;
		Color maskColor = Color.Empty;

		/// <summary>
		/// Recolored copy of image. It stays null when there is no image or when UpdateBitmap finds
		/// nothing to apply, and each UpdateBitmap call disposes and replaces it.
		/// </summary>
		Bitmap bitmap;

		internal TimeLineWatermarkImage(TimeLine tmLine)
		{
			topicBreak = tmLine;		
			// In System wash mode the wash color depends on theme and system colors, so a color
			// change must rebuild the bitmap.
			topicBreak.SystemColorsChanged += new EventHandler(UpdateBitmapEvent);
		}

		internal TimeLine TimeLine
		{
			get { return topicBreak; }
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// The fallbacks match the defaults Serialize leaves out, so an entry that was not
			// written restores its default.
			alpha = (int) JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof(int), 76);
			image = (Image) JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
			maskColor = (Color) JanusLayoutReader.GetPropertyValue(info, "MaskColor", typeof(Color), Color.Empty);
			size = (Size) JanusLayoutReader.GetPropertyValue(info, "Size", typeof(Size), Size.Empty);
			washColor = (Color) JanusLayoutReader.GetPropertyValue(info, "WashColor", typeof(Color), Color.Empty);
			washMode = (WashMode) JanusLayoutReader.GetPropertyValue(info, "WashMode", typeof(WashMode), WashMode.System);
			imageAlign = (ContentAlignment) JanusLayoutReader.GetPropertyValue(info, "ImageAlign", typeof(ContentAlignment), ContentAlignment.BottomRight);
			UpdateBitmap();
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Each value is written only when it differs from its default, using the same tests as
			// ShouldSerialize.
			if (alpha != 76)
				info.AddValue("Alpha", alpha);
			if (image != null)
				info.AddValue("Image", image);
			if (imageAlign != ContentAlignment.BottomRight)
				info.AddValue("ImageAlign", imageAlign);
			if (ShouldSerializeMaskColor())
				info.AddValue("MaskColor", maskColor);
			if (ShouldSerializeSize())
				info.AddValue("Size", size);
			if (ShouldSerializeWashColor())
				info.AddValue("WashColor", washColor);
			if (washMode != WashMode.System)
				info.AddValue("WashMode", washMode);
		}

		/// <summary>
		/// Returns true as soon as any property differs from its default, and false when all of
		/// them are at their defaults.
		/// </summary>
		public bool ShouldSerialize()
		{
			if (alpha != 76)
				return true;
			if (image != null)
				return true;
			if (imageAlign != ContentAlignment.BottomRight)
				return true;
			if (maskColor != Color.Empty)
				return true;
			if (size != Size.Empty)
				return true;
			if (washColor != Color.Empty)
				return true;
			if (washMode != WashMode.System)
				return true;
			return false;
		}

		public void Reset()
		{
			alpha = 76;
			image = null;
			imageAlign = ContentAlignment.BottomRight;
			maskColor = Color.Empty;
			size = Size.Empty;
			washColor = Color.Empty;
			washMode = WashMode.System;

			InvalidateTimeLine();
		}

		[
		Description("Represents the System.Drawing.Image object to use as watermark."),
		Editor(typeof(Janus.Windows.TimeLine.Design.ImageEditor), typeof(UITypeEditor)),
		DefaultValue(null)
		]
		public Image Image
		{
			get 
			{
				return image;
			}
			set 
			{
				if (image != value)
				{
					image = value;
					UpdateBitmapEvent(this, EventArgs.Empty);
					InvalidateTimeLine();
				}
			}
		}

		[Description("Indicates the size of the image. If empty, the size of the image will be used.")]
		public Size Size
		{
			get 
			{
				return size;
			}
			set 
			{
				if (size != value)
				{
					size = value;
					InvalidateTimeLine();
				}
			}
		}

		public bool ShouldSerializeSize()
		{
			return !size.Equals(Size.Empty);
		}

		public void ResetSize()
		{
			Size = Size.Empty;
		}

		[Description("Indicates the alignment of the image on the control.")]
		[DefaultValue(ContentAlignment.BottomRight)]
		public ContentAlignment ImageAlign
		{
			get 
			{
				return imageAlign;
			}
			set 
			{
				if (imageAlign != value)
				{
					imageAlign = value;
					InvalidateTimeLine();
				}
			}
		}

		/// <summary>
		/// Determines which color to use to wash the image.
		/// </summary>
		[Description("Determines which color to use to wash the image")]
		[DefaultValue(WashMode.System)]
		public WashMode WashMode
		{
			get 
			{
				return washMode;
			}
			set 
			{
				// Undefined enum values are rejected before any state changes.
				if (!Enum.IsDefined(typeof(WashMode), value))
					throw new InvalidEnumArgumentException();
				//
				if (washMode != value)
				{
					washMode = value;
					UpdateBitmapEvent(this, EventArgs.Empty);
					InvalidateTimeLine();
				}
			}
		}
		
		private void UpdateBitmapEvent(object sender, EventArgs e)
		{
			UpdateBitmap();
		}


		[Description("Indicates the alpha component that is applied when drawing the image.")]
		[DefaultValue(76)]
		public int Alpha
		{
			get
			{
				return alpha;
			}
			set
			{
				// Alpha is a byte-range opacity, and 0 makes DrawImage skip drawing.
				if (value < 0 || value > 255)
					throw new ArgumentOutOfRangeException();
				//
				if (alpha != value)
				{
					alpha = value;
					InvalidateTimeLine();
				}
			}
		}	

		[Description("The color to apply to the image when WashMode is UseWashColor")]
		public Color WashColor
		{
			get { return washColor; }
			set 
			{
				if (washColor != value)
				{
					washColor = value;
					UpdateBitmapEvent(this, EventArgs.Empty);
					InvalidateTimeLine();
				}
			}
		}

		public bool ShouldSerializeWashColor()
		{
			return !washColor.Equals(Color.Empty);
		}

		public void ResetWashColor()
		{
			WashColor = Color.Empty;
		}

		[Description("The color to treat as transparent.")]
		public Color MaskColor
		{
			get { return maskColor; }
			set 
			{
				if (maskColor != value)
				{
					maskColor = value;
					UpdateBitmapEvent(this, EventArgs.Empty);
					InvalidateTimeLine();
				}
			}
		}

		public bool ShouldSerializeMaskColor()
		{
			return !maskColor.Equals(Color.Empty);
		}
		public void ResetMaskColor()
		{
			MaskColor = Color.Empty;
		}

		private void InvalidateTimeLine()
		{
			if (TimeLine != null)
			    TimeLine.Invalidate(true);
		}

        internal void DrawImage(Graphics g, Rectangle b)
		{
			// There is nothing to draw without an image, or when full transparency is requested.
			if (image == null || alpha == 0)
				return;

			// Size.
			Size sz = size;
			if (sz == Size.Empty)
				sz = image.Size;

			// An explicit Size with one zero dimension, for example (0, 40), also draws nothing.
			if (sz.Width == 0 || sz.Height == 0)
				return;
			
			// Bitmap.
			Image im = image;
			if (bitmap != null)
				im = bitmap;

			// Image attributes.
			ImageAttributes im2 = new ImageAttributes();

			// Color matrix.
			float fAlpha = (float) alpha / 255.0f;
			// The matrix keeps RGB and scales only the alpha channel. For example, alpha 76 gives
			// 76/255 ≈ 0.298, so an opaque pixel is drawn at about 30% opacity.
			float[][] clrMatrixElements = {
											  new float[] {1, 0, 0, 0, 0},
											  new float[] {0, 1, 0, 0, 0},
											  new float[] {0, 0, 1, 0, 0},
											  new float[] {0, 0, 0, fAlpha, 0},
											  new float[] {0, 0, 0, 0, 1}
										  };
			
			ColorMatrix cm = new ColorMatrix(clrMatrixElements);
			im2.SetColorMatrix(cm);

			// Draw.
			Rectangle r = Util(b, sz.Width, sz.Height);
			// The whole source image is used as the source rectangle, so it is stretched to fit r.
			int imgWidth = im.Width;
			int imgHeight = im.Height;
			g.DrawImage(im, r, 0, 0, imgWidth, imgHeight, GraphicsUnit.Pixel, im2);

			// Cleanup.
			im2.Dispose();
			im2 = null;
		}

		/// <summary>
		/// Places a width×height box inside rc according to imageAlign. Top rows keep rc.Y, left
		/// columns keep rc.X, and bottom and right alignments leave a 2-pixel margin. For example,
		/// rc (0,0,200,100), a 32×32 box and BottomRight give Y = 100-32-2 = 66 and X = 200-32-2 =
		/// 166.
		/// </summary>
		private Rectangle Util(Rectangle rc, int width, int height)
		{
			switch (imageAlign)
			{
				case ContentAlignment.BottomLeft:
				case ContentAlignment.BottomCenter:
				case ContentAlignment.BottomRight:
					rc.Y = rc.Bottom - height - 2;
					break;
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.MiddleRight:
					// Integer halving is used: a height of 100 and an image of 32 give Top + 34.
					rc.Y = rc.Top + (rc.Height - height) / 2;
					break;
			}

			switch (imageAlign)
			{
				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					// The offset is added to rc.X, so centering is relative to the rectangle's
					// left edge.
					rc.X += ((rc.Width - width)/2);
					break;
				case ContentAlignment.TopRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.BottomRight:
					rc.X = rc.Right - width - 2;
					break;
			}
				
			rc.Width = width;
			rc.Height = height;
			return rc;
		}

		/// <summary>
		/// Generates a new Bitmap, after applying colors and conditions.
		/// </summary>
		private void UpdateBitmap()
		{
			#region BITMAP CLEANUP
			// bitmap cleanup.
			if (bitmap != null)
			{
				bitmap.Dispose();
				bitmap = null;
			}

			// if no image leave everything disposed.
			if (image == null)
				return;
			#endregion

			#region CHECK
			// With no mask color, a non-System mode and an empty wash color there is nothing to
			// change, so bitmap stays null and DrawImage uses the raw image.
			if (maskColor == Color.Empty && washMode != WashMode.System && this.washColor == Color.Empty)
				return;
			#endregion

			#region INITIALIZE AND MASK COLOR
			// Working on a copy leaves the caller's image untouched by masking and washing.
			bitmap = new Bitmap(image); // initialize with image.

			// mask color.
			if (maskColor != Color.Empty)
				bitmap.MakeTransparent(maskColor);
			#endregion

			#region SETS WASH COLOR
			Color washColor = this.washColor;
			// System mode ignores WashColor. It takes the header light color when themed areas are
			// enabled and theming is active, and ControlDark otherwise.
			if (washMode == WashMode.System)
			{

				if (topicBreak.ThemedAreas != ThemedArea.None 
					&& ThemeRenderer.IsThemed(topicBreak.VisualStyle == VisualStyle.Office2003))
				{
					HeaderPainter uiHelpers = new HeaderPainter(null, null, SystemColors.ControlText);
					washColor = uiHelpers.lightColor;
					uiHelpers.ReleaseResources();
					uiHelpers = null;
				}
				else
				{
					washColor = SystemColors.ControlDark;
				}
			}
			#endregion

			#region CONVERSION TO COLOR MASK
			// In other modes an empty WashColor means only the mask is applied.
			if (washColor != Color.Empty)
				ApplyWashColor(bitmap, washColor, 127);
			#endregion
		}

		/// <summary>
		/// Recolors every visible pixel with a two-segment ramp on its brightness. Pixels at or
		/// below the threshold go from black toward washColor, and pixels above it go from
		/// washColor toward white.
		/// </summary>
		private void ApplyWashColor(Bitmap bm, Color washColor, int thresshold)
		{
			Graphics g = Graphics.FromImage(bm);
			int h = bm.Height;
			int w = bm.Width;

			for(int y = 0 ; y < h ; y++)
			{
				for(int x = 0 ; x < w ; x++)
				{
					Color clr = bm.GetPixel(x, y);
					// Fully transparent pixels, including those cleared by MakeTransparent, keep
					// their color.
					if (clr.A == 0)
						continue;

					// Brightness is the cube root of R·G·B, so any zero channel gives 0; for
					// example, pure yellow (255,255,0) maps to black. The largest product, 255³ =
					// 16,581,375, fits in an int.
					int grayscale = (int)Math.Pow((double)(clr.R * clr.G * clr.B), 1.0/3.0);
					Color newColor = clr;

					if (grayscale > thresshold)
					{
						// For example, grayscale 191 gives (191-127)/128 = 0.5, which lands
						// halfway between washColor and white.
						float greyscale = (float)(grayscale - thresshold) / (float) (255 - thresshold);
						newColor = this.BlendColors((int) clr.A, Color.White, washColor, greyscale);
					}
					else
					{
						// Grayscale 0 gives black and grayscale 127 gives washColor itself.
						float greyscale = (float) grayscale / (float) thresshold;
						newColor = this.BlendColors((int) clr.A, washColor, Color.Black, greyscale);
					}

					bm.SetPixel(x, y, newColor);
				}
			}
			g.Dispose();			
		}

		/// <summary>
		/// Linearly interpolates each channel and keeps alpha a. A lightLevel of 1 yields
		/// colorLight and 0 yields colorDark, and the int casts truncate fractions.
		/// </summary>
		private Color BlendColors(int a, Color colorLight, Color colorDark, float lightLevel)
		{
			int red = (int) (colorLight.R * lightLevel + colorDark.R * (1 - lightLevel));
			int green = (int) (colorLight.G * lightLevel + colorDark.G * (1 - lightLevel));
			int blue = (int) (colorLight.B * lightLevel + colorDark.B * (1 - lightLevel));
			return Color.FromArgb(a, red, green, blue);
		}
	}
}
