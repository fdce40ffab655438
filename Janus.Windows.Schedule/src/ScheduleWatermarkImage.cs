/*
 * Keeps the watermark settings of a Schedule or a Calendar and paints the watermark at draw time.
 * When the image or any color setting changes, InvalidateWashImage rebuilds a cached bitmap: the
 * mask color becomes transparent, and the picture is recolored toward a wash color, which is
 * either set by the user or derived from the system theme. DrawWatermark paints that cached
 * bitmap, or the raw image if there is no cache. It uses the Alpha setting as an opacity factor
 * and places the picture with Align. Property setters redraw the owning control, and a system
 * color change rebuilds the cache.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.ComponentModel;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;
using Janus.Windows.Schedule.Design;

namespace Janus.Windows.Schedule
{
	/// <summary>
	/// Represents current watermark image for a given Schedule.
	/// </summary>
	public class ScheduleWatermarkImage : IJanusXmlLayoutsSupport, IJanusWatermarkImage
	{
		#region IJanusXmlLayoutsSupport Members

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
			// Any value missing from the layout falls back to the same default the field starts
			// with. Because of this, Serialize can skip default values and a round trip still
			// gives the same state.
			alpha			= (int)JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof(int), 76);
			image			= (Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
			maskColor		= (Color)JanusLayoutReader.GetPropertyValue(info, "MaskColor", typeof(Color), Color.Empty);
			size			= (Size)JanusLayoutReader.GetPropertyValue(info, "Size", typeof(Size), Size.Empty);
			washColor		= (Color)JanusLayoutReader.GetPropertyValue(info, "WashColor", typeof(Color), Color.Empty);
			washMode		= (WashMode)JanusLayoutReader.GetPropertyValue(info, "WashMode", typeof(WashMode), WashMode.System);
			imageAlign		= (ContentAlignment)JanusLayoutReader.GetPropertyValue(info, "ImageAlign", typeof(ContentAlignment), ContentAlignment.BottomRight);
			// The cached bitmap depends on the image and colors just read, so it is rebuilt here.
			InvalidateWashImage();
		}
		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Only values that differ from their defaults are written, and these defaults match
			// the fallbacks in Deserialize.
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
		#endregion		
		
		#region Fields
		/// <summary>
		/// Only one of schedule and calendar is set per instance. The subscription lets a System
		/// wash color follow theme changes.
		/// </summary>
		internal ScheduleWatermarkImage(Schedule schedule)
		{
			this.schedule = schedule;
			this.schedule.SystemColorsChanged+=new EventHandler(OnSystemColorsChanged);
		}
		internal ScheduleWatermarkImage(Calendar calendar)
		{
			this.calendar = calendar;
			this.calendar.SystemColorsChanged+=new EventHandler(OnSystemColorsChanged);
		}
		Calendar calendar = null;
		Schedule schedule = null;
		Image image = null;
		Size size = Size.Empty;
		ContentAlignment imageAlign = ContentAlignment.BottomRight;
		WashMode washMode = WashMode.System;
		int alpha = 76;
		Color washColor = Color.Empty;
		Color maskColor = Color.Empty;
		/// <summary>
		/// Recolored, mask-applied copy of image that DrawWatermark paints instead of image. It is
		/// owned and disposed by InvalidateWashImage.
		/// </summary>
		private Bitmap internalImage = null;
		#endregion

		#region Public methods
		internal Schedule GetOwner()
		{
			// This is null when the instance was built for a Calendar.
			return schedule;
		}
		/// <summary>
		/// Returns if the value of this instance should be serialized.
		/// </summary>
		public bool ShouldSerialize()
		{
			// Uses the same defaults as the field initializers, Reset and Deserialize.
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

		/// <summary>
		/// Resets the value of this instance to its default value.
		/// </summary>
		public void Reset()
		{
			alpha = 76;
			image = null;
			imageAlign = ContentAlignment.BottomRight;
			maskColor = Color.Empty;
			size = Size.Empty;
			washColor = Color.Empty;
			washMode = WashMode.System;
			Invalidate();
		}
		#endregion

		#region Public properties
		/// <summary>
		/// Represents the System.Drawing.Image object to use as watermark.
		/// </summary>
		[Description("Represents the System.Drawing.Image object to use as watermark.")]
		[DefaultValue(null)]
		[Editor(typeof(ImageEditor), typeof(System.Drawing.Design.UITypeEditor))]
		public Image Image
		{
			get { return image; }
			set
			{
				if (image != value)
				{
					image = value;
					// A new image needs a new cached copy before the redraw.
					InvalidateWashImage();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates the size of the image. If empty, the size of the image will be used.
		/// </summary>
		[Description("Indicates the size of the image. If empty, the size of the image will be used.")]
		public Size Size
		{
			get { return size; }
			set
			{
				if (size != value)
				{
					size = value;
					// Size, ImageAlign and Alpha are applied only at draw time, so these setters
					// repaint without rebuilding the cached bitmap.
					Invalidate();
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

		/// <summary>
		/// Indicates the alignment of the image on the control.
		/// </summary>
		[Description("Indicates the alignment of the image on the control.")]
		[DefaultValue(ContentAlignment.BottomRight)]
		public ContentAlignment ImageAlign
		{
			get { return imageAlign; }
			set
			{
				if (imageAlign != value)
				{
					imageAlign = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Determines which color to use to wash the image
		/// </summary>
		[Description("Determines which color to use to wash the image")]
		[DefaultValue(WashMode.System)]
		public WashMode WashMode
		{
			get { return washMode; }
			set
			{
				if (!Enum.IsDefined(typeof(WashMode), value))
					throw new InvalidEnumArgumentException();
				if (washMode != value)
				{
					washMode = value;
					InvalidateWashImage();
					Invalidate();
				}
			}
		}

		/// <summary>
		/// Indicates the alpha component that is applied when drawing the image.
		/// </summary>
		[DefaultValue(76)]
		[Description("Indicates the alpha component that is applied when drawing the image.")]
		public int Alpha
		{
			get { return alpha; }
			set
			{
				if (value < 0 || value > 255)
					throw new ArgumentOutOfRangeException();
				if (alpha != value)
				{
					alpha = value;
					Invalidate();
				}
			}
		}

		/// <summary>
		/// The color to apply to the image when WashMode is UseWashColor
		/// </summary>
		[Description("The color to apply to the image when WashMode is UseWashColor")]
		public Color WashColor
		{
			get { return washColor; }
			set
			{
				if (washColor != value)
				{
					washColor = value;
					InvalidateWashImage();
					Invalidate();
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

		/// <summary>
		/// The color to treat as transparent.
		/// </summary>
		[Description("The color to treat as transparent.")]
		public Color MaskColor
		{
			get { return maskColor; }
			set
			{
				if (maskColor != value)
				{
					maskColor = value;
					InvalidateWashImage();
					Invalidate();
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
		#endregion

		#region Private methods
		private void Invalidate()
		{
			// The owning Schedule is repainted with its children. If there is no Schedule, the
			// Calendar is repainted instead.
			if (this.GetOwner() != null)
				this.GetOwner().Invalidate(true);
			else if (calendar != null)
				calendar.Invalidate();
		}

		internal void DrawWatermark(Graphics g, Rectangle clipRectangle)
		{
			// An alpha of 0 would draw nothing visible, so drawing is skipped.
			if (image == null || alpha == 0)
				return;
			Size imageSize = size;
			// An empty Size means the image's own pixel size is used.
			if (imageSize == Size.Empty)
				imageSize = image.Size;
			if (imageSize.Width == 0 || imageSize.Height == 0)
				return;
			Image imageToDraw = image;
			if (internalImage != null)
				imageToDraw = internalImage;
		
			ImageAttributes imageAttributes = new ImageAttributes();
			// With the default alpha of 76, a is about 0.298. The matrix scales only the alpha
			// channel of each pixel by this amount and leaves RGB unchanged.
			float a = alpha/255.0f;
			float[][] colorTransformMatrix = 
				{
					new float[] {1.0f, 0.0f, 0.0f, 0.0f, 0.0f},
					new float[] {0.0f, 1.0f, 0.0f, 0.0f, 0.0f},
					new float[] {0.0f, 0.0f, 1.0f, 0.0f, 0.0f},
					new float[] {0.0f, 0.0f, 0.0f, a, 0.0f},
					new float[] {0.0f, 0.0f, 0.0f, 0.0f, 1.0f}
				};
			ColorMatrix colorMatrix = new ColorMatrix(colorTransformMatrix);
			imageAttributes.SetColorMatrix(colorMatrix, ColorMatrixFlag.Default);
			Rectangle r = Align(clipRectangle , imageSize.Width, imageSize.Height);
			// The whole source bitmap is stretched to fill r, so a Size different from the image's
			// own size scales the picture.
			g.DrawImage(imageToDraw, r, 0, 0, imageToDraw.Width, imageToDraw.Height, GraphicsUnit.Pixel, imageAttributes);
			imageAttributes.Dispose();
			imageAttributes = null;
		}

		private Rectangle Align(Rectangle clipRectangle , int width, int height)
		{
			// Top cases leave Y unchanged and Left cases leave X unchanged. Bottom and Right
			// alignments keep a 2 px gap from the edge. For example, a 400x300 clip at the origin
			// with a 100x50 image and BottomRight gives X = 400-100-2 = 298 and Y = 300-50-2 =
			// 248.
			switch (this.ImageAlign)
			{
				case ContentAlignment.BottomCenter:
				case ContentAlignment.BottomLeft:
				case ContentAlignment.BottomRight:
					clipRectangle.Y = clipRectangle.Bottom - height - 2;
					break;
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.MiddleRight:
					clipRectangle.Y = clipRectangle.Top + (clipRectangle.Height - height)/2;
					break;
			}
			switch (this.ImageAlign)
			{
				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					clipRectangle.X += (clipRectangle.Width - width)/2;
					break;
				case ContentAlignment.BottomRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.TopRight:
					clipRectangle.X = clipRectangle.Right - width - 2;
					break;
			}
			clipRectangle.Width = width;
			clipRectangle.Height = height;
			return clipRectangle;
		}
		private void InvalidateWashImage()
		{
			if (internalImage != null)
			{
				internalImage.Dispose();
				internalImage = null;
			}
			// A cache is built when there is an image and at least one of these holds: a mask
			// color is set, the mode is System, or a wash color is set. Otherwise internalImage
			// stays null and the raw image is drawn.
			if (image != null)
			{
				if (maskColor != Color.Empty ||
					washMode == WashMode.System ||
					washColor != Color.Empty)
				{
					internalImage = new Bitmap(image);
					if (maskColor != Color.Empty)
					{
						internalImage.MakeTransparent(maskColor);
					}
					else
					{
						// When there is no mask color, the transparent color itself is what
						// MakeTransparent is given.
						internalImage.MakeTransparent(Color.Transparent);
					}
					// In System mode, any user wash color is replaced by one derived from the
					// theme.
					Color colorToUse = washColor;
					if (washMode == WashMode.System)
					{
						bool useOffice2003 = false;
						if (schedule != null && schedule.VisualStyle == VisualStyle.Office2003)
							useOffice2003 = true;
						else if (calendar != null && calendar.VisualStyle == VisualStyle.Office2003)
							useOffice2003 = true;
						if (ThemeRenderer.IsThemeActive(useOffice2003))
						{
							// When themes are in use on the control, the watermark color comes
							// from Office2003Colors. Otherwise the control-dark system color is
							// used.
							if (schedule != null && schedule.ThemedAreas != ThemedArea.None ||
								calendar != null && calendar.UseThemes) 
							{
								Office2003Colors  color = new Office2003Colors(null, null, SystemColors.ControlText);
								colorToUse = color.watermarkColor;
								color.ReleaseResources();
								color = null;
							}
							else
								colorToUse = SystemColors.ControlDark;
						}
						else
						{
							colorToUse = SystemColors.ControlDark;
						}
					}
					// The threshold of 127 is the brightness that maps exactly onto the wash
					// color.
					if (colorToUse != Color.Empty)
						Prelight(internalImage, colorToUse, 127);
				}
			}
		}

		/// <summary>
		/// Theme-derived wash colors may change with system colors, so the cache is rebuilt.
		/// </summary>
		private void OnSystemColorsChanged(object sender, EventArgs e)
		{
			InvalidateWashImage();
		}

		/// <summary>
		/// Recolors each visible pixel as a duotone between black, color and white, keyed on its
		/// brightness. Fully transparent pixels are left alone, and each pixel keeps its own alpha.
		/// </summary>
		private void Prelight(Bitmap bmp, Color color, int threshold) 
		{
			Graphics g = Graphics.FromImage(bmp);
		
			int h = bmp.Height;
			int w = bmp.Width;

			for (int i = 0; i < h; i++) 
			{
				for (int j = 0; j < w; j++) 
				{
					Color c = bmp.GetPixel(j, i);
					if (c.A == 0)
						continue;
					// Brightness is the cube root of R*G*B. The product is at most 255^3, which
					// fits in an int. Any zero channel gives a brightness of 0, so that pixel
					// blends to pure black.
					int gs = (int) Math.Pow(c.R * c.G * c.B, 1/3.0);

					Color newColor = c;
					if (gs > threshold) 
					{
						// Above the threshold the pixel moves from color toward white. For
						// example, a brightness near 200 gives a ratio of about (200-127)/128 ≈
						// 0.57 of white.
						float ratio = (float) (gs - threshold) / (255 - threshold);
						newColor = Blend(c.A, Color.White, color, ratio);
					} 
					else 
					{
						// At or below the threshold the pixel moves from black toward color. A
						// brightness of 0 gives black, and 127 gives color.
						float ratio = (float) gs / threshold;
						newColor = Blend(c.A, color, Color.Black, ratio);
					}
					bmp.SetPixel(j, i, newColor);
				}
			}
			g.Dispose();
		}
		/// <summary>
		/// Returns ratio parts of c plus (1 - ratio) parts of c1 per channel, truncated to int,
		/// with the given alpha. A ratio in 0..1 keeps each channel within 0..255.
		/// </summary>
		private Color Blend(int alpha, Color c, Color c1, float ratio)
		{
			int r = (int) (c.R * ratio + c1.R * (1-ratio));
			int g = (int) (c.G * ratio + c1.G * (1-ratio));
			int b = (int) (c.B * ratio + c1.B * (1-ratio));
			return Color.FromArgb(alpha, r, g, b);
		}
		#endregion
	}
}
