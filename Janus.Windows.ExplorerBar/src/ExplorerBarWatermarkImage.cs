using System;
using System.Drawing;
using System.Drawing.Design;
using System.Drawing.Imaging;
using System.ComponentModel;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Represents the ExplorerBar's Watermark image.
	/// </summary>
	public class ExplorerBarWatermarkImage :  IJanusXmlLayoutsSupport, IJanusWatermarkImage
	{
		#region IJanusXmlLayoutsSupport Members

		string IJanusXmlLayoutsSupport.Identifier
		{
			get
			{
				return null;
			}
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get
			{
				return false;
			}
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader info)
		{
			// Missing entries fall back to the same defaults the fields start with, so a layout
			// that omitted them restores the default state.
			this.alpha = (int)JanusLayoutReader.GetPropertyValue(info, "Alpha", typeof(int), 76);
			this.image = (Image)JanusLayoutReader.GetPropertyValue(info, "Image", typeof(Image), null);
			this.maskColor = (Color)JanusLayoutReader.GetPropertyValue(info, "MaskColor", typeof(Color), Color.Empty);
			this.size = (Size)JanusLayoutReader.GetPropertyValue(info, "Size", typeof(Size), Size.Empty);
			this.washColor = (Color)JanusLayoutReader.GetPropertyValue(info, "WashColor", typeof(Color), Color.Empty);
			this.washMode = (WashMode)JanusLayoutReader.GetPropertyValue(info, "WashMode", typeof(WashMode), WashMode.System);
			this.alignment = (ContentAlignment)JanusLayoutReader.GetPropertyValue(info, "ImageAlign", typeof(ContentAlignment), ContentAlignment.BottomRight);
			// The washed bitmap is derived from image, mask and wash settings, so it must be
			// rebuilt after they are all read.
			this.WashImage();
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter info)
		{
			// Only values that differ from the defaults are written; this must stay in step with
			// the defaults used in Deserialize.
			if (this.alpha != 76)
				info.AddValue("Alpha", alpha);
			if (this.image != null)
				info.AddValue("Image", image);
			if (this.alignment != ContentAlignment.BottomRight)
				info.AddValue("ImageAlign", this.alignment);
			if (ShouldSerializeMaskColor())
				info.AddValue("MaskColor", this.maskColor);
			if (ShouldSerializeSize())
				info.AddValue("Size", this.size);
			if (ShouldSerializeWashColor())
				info.AddValue("WashColor", this.washColor);
			if (this.washMode != WashMode.System)
				info.AddValue("WashMode", this.washMode);
		}
		#endregion

        /// <summary>
        /// At most one owner is set, depending on which constructor ran; ExplorerBar resolves
        /// whichever is present.
        /// </summary>
        private ExplorerBarGroup eBarGroup = null;
        private ExplorerBar eBar = null;
            
		private Image image = null;
		private Size size = Size.Empty;
		private ContentAlignment alignment = ContentAlignment.BottomRight;
		private WashMode washMode = WashMode.System;
		/// <summary>
		/// 76 of 255 is about 30% opacity.
		/// </summary>
		private int alpha = 76; // just about 30%
		private Color washColor = Color.Empty;
		private Color maskColor = Color.Empty;
		private Bitmap washedImage = null;

		internal ExplorerBarWatermarkImage(ExplorerBar explorer)
		{
			this.eBar = explorer; 
		}

		internal ExplorerBarWatermarkImage(ExplorerBarGroup group)
		{
			this.eBarGroup = group; 
		}
		#region ShouldSerialize/Reset methods

		/// <summary>
		/// Returns whether any of the watermark image properties should be serialized.
		/// </summary>
		public bool ShouldSerialize()
		{
			// Must agree with the per-property defaults in Reset and Serialize, or a default value
			// would be saved needlessly.
			if (this.alpha != 76)
				return true;
			if (image != null)
				return true;
			if (alignment != ContentAlignment.BottomRight)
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
		/// Resets the properties to their default values.
		/// </summary>
		public void Reset()
		{
			alpha = 76;
			image = null;
			alignment = ContentAlignment.BottomRight;
			maskColor = Color.Empty;
			size = Size.Empty;
			washColor = Color.Empty;
			washMode = WashMode.System;
			// The washed bitmap is not rebuilt here, so any previous washedImage is kept and still
			// drawn if a new image is set later without a wash change.
			UpdateImage();
		}
		#endregion

		/// <summary>
		/// Returns null when neither owner is set or the group has no bar; callers must check
		/// before use.
		/// </summary>
		internal ExplorerBar ExplorerBar
		{
			get
			{
				if (this.eBar != null)
					return this.eBar;

                if (this.eBarGroup != null)
                    return this.eBarGroup.ExplorerBar;

				return null;
			}
		}

		#region Image
		/// <summary>
		/// Gets or sets the <see cref="Image"/> to display as watermark.
		/// </summary>
		/// <remarks>
		/// The values of the <see cref="WashMode"/>, <see cref="WashColor"/> and
		/// <see cref="MaskColor"/> affect the rendering of the image.
		/// </remarks>
		[Editor(typeof(Janus.Windows.ExplorerBar.Design.ImageEditor), typeof(UITypeEditor))]
		[DefaultValue(null)]
		[Description("Represents the System.Drawing.Image object to use as watermark.")]
		public Image Image
		{
			get 
			{
				return this.image;
			}
			set 
			{
				if (this.image != value)
				{
					this.image = value;
					// Rewash before invalidating so the repaint uses the bitmap for the new image.
					this.WashImage();
					UpdateImage();
				}
			}
		}
		#endregion
		#region Size
		/// <summary>
		/// Indicates the size of the image.
		/// </summary>
		/// <remarks>
		/// If empty, the size of the image is used.
		/// </remarks>
		[Description("Indicates the size of the image. If empty, the size of the image will be used.")]
		public Size Size
		{
			get 
			{
				return this.size;
			}
			set 
			{
				if (this.size != value)
				{
					this.size = value;
					UpdateImage();
				}
			}
		}

		/// <summary>
		/// Returns whether the Size property should be serialized.
		/// </summary>
		// Forms designer invokes this method.
		public bool ShouldSerializeSize()
		{
			return !this.size.Equals(Size.Empty);
		}

		/// <summary>
		/// Resets the Size property to its default value.
		/// </summary>
		public void ResetSize()
		{
			this.Size = Size.Empty;
		}
		#endregion

		#region ImageAlign
		/// <summary>
		/// Indicates the alignment of the image on the Control.
		/// </summary>
		[Description("Indicates the alignment of the image on the control.")]
		[DefaultValue(ContentAlignment.BottomRight)]
		public ContentAlignment ImageAlign
		{
			get 
			{
				return this.alignment;
			}
			set 
			{
				if (this.alignment != value)
				{
					this.alignment = value;
					UpdateImage();
				}
			}
		}
		#endregion

		#region WashMode
		/// <summary>
		/// Determines which color to use for washing the image.
		/// </summary>
		[Description("Determines which color to use to wash the image")]
		[DefaultValue(WashMode.System)]
		public WashMode WashMode
		{
			get 
			{
				return this.washMode;
			}
			set 
			{
				// Rejects casts of undefined integers so WashImage never sees an unknown mode.
				if (!Enum.IsDefined(typeof(WashMode), value))
					throw new InvalidEnumArgumentException();

				if (this.washMode != value)
				{
					this.washMode = value;
					this.WashImage();
					UpdateImage();
				}
			}
		}
		#endregion

		#region Alpha
		/// <summary>
		/// Alpha mode used to display the image.
		/// </summary>
		[DefaultValue(76)]
		[Description("Indicates the alpha component that is applied when drawing the image.")]
		public int Alpha
		{
			get 
			{
				return this.alpha;
			}
			set 
			{
				// Alpha is a colour channel, so only 0 to 255 is accepted; 0 makes RenderImage
				// skip drawing.
				if (value < 0 || value > 255)
					throw new ArgumentOutOfRangeException();

				if (this.alpha != value)
				{
					this.alpha = value;
					UpdateImage();
				}
			}
		}
		#endregion

		#region WashColor
		/// <summary>
		/// The color to apply to the image when <see cref="WashMode"/> is <see cref="WashMode.UseWashColor"/>
		/// </summary>
		[Description("The color to apply to the image when WashMode is UseWashColor")]
		public Color WashColor
		{
			get 
			{
				return this.washColor;
			}
			set 
			{
				if (this.washColor != value)
				{
					this.washColor = value;
					this.WashImage();
					UpdateImage();
				}
			}
		}

		/// <summary>
		/// Returns whether the WashColor property should be serialized.
		/// </summary>
		// Forms designer invokes this method.
		public bool ShouldSerializeWashColor()
		{
			return !this.washColor.Equals(Color.Empty);
		}

		/// <summary>
		/// Resets the WashColor property to its default value.
		/// </summary>
		public void ResetWashColor()
		{
			this.WashColor = Color.Empty;
		}
		#endregion

        #region MaskColor
        /// <summary>
        /// The color to be treated as transparent.
        /// </summary>
		[Description("The color to treat as transparent.")]
		public Color MaskColor
		{
			get 
			{
				return this.maskColor;
			}
			set 
			{
				if (this.maskColor != value)
				{
					this.maskColor = value;
					this.WashImage();
					UpdateImage();
				}
			}
		}

		/// <summary>
		/// Returns whether the MaskColor property should be serialized.
		/// </summary>
		// Forms designer invokes this method.
		public bool ShouldSerializeMaskColor()
		{
			return !this.maskColor.Equals(Color.Empty);
		}

		/// <summary>
		/// Resets the MaskColor property to its default value.
		/// </summary>
		public void ResetMaskColor()
		{
			this.MaskColor = Color.Empty;
		}
		#endregion

#region Internal methods

		/// <summary>
		/// Invalidate(true) repaints child controls too, since the watermark sits behind them.
		/// </summary>
		private void UpdateImage()
		{
			if (this.ExplorerBar != null)
				this.ExplorerBar.Invalidate(true);
		}

		internal void RenderImage(Graphics g, Rectangle drawRect)
		{
			// Nothing to draw with no image or fully transparent alpha.
			if ((this.image == null) || (this.alpha == 0))
				return;

			// get the Size to draw
			Size size = this.size;

			// Size empty use the image size
			if (size == Size.Empty)
				size = this.image.Size;

			// Do not draw zero sizes
			if (size.Width == 0 || size.Height == 0)
				return;

			// the image to draw
			Image image = this.image;

			// if there's a washed bitmap, then we use that
			if (this.washedImage != null)
				image = this.washedImage;

			// Image attributes
			ImageAttributes ia = new ImageAttributes();

			// adjust the alpha
			float alpha = this.alpha / 255f;
			// Identity matrix except the alpha row, which scales each pixel's alpha; with alpha
			// 76, a pixel with A=255 draws with A of about 76.
			float[][] colorMatrixElements = 
			{ 
				new float[] {1.0f, 0.0f, 0.0f, 0.0f, 0.0f},
				new float[] {0.0f, 1.0f, 0.0f, 0.0f, 0.0f},
				new float[] {0.0f, 0.0f, 1.0f, 0.0f, 0.0f},
				new float[] {0.0f, 0.0f, 0.0f, alpha, 0.0f},
				new float[] {0.0f, 0.0f, 0.0f, 0.0f, 1.0f}
			};
			ColorMatrix cm = new ColorMatrix(colorMatrixElements);
			ia.SetColorMatrix(cm, ColorMatrixFlag.Default);

			// now get the destination rectangle using aligment, etc
			Rectangle destRect = DrawImageRect(drawRect, size.Width, size.Height);

			// recall that DrawImage's rectangle are in units of the current coordinate system
			// which in this case is in pixels

			// draw image scaling it to the specified size
			g.DrawImage(image,
				destRect,
				0, 0, image.Width, image.Height, GraphicsUnit.Pixel,
				ia);
			// ImageAttributes holds a GDI+ handle, so it is released after each draw.
			ia.Dispose();
			ia = null;
		}

		/// <summary>
		/// Calculates the rectangle where to draw the image based on aligment and size.
		/// </summary>
		/// <param name="drawRect">Draw rectangle.</param>
		/// <param name="width">Image width.</param>
		/// <param name="height">Image height.</param>
		private Rectangle DrawImageRect(Rectangle drawRect, int width, int height)
		{
			switch (this.alignment)
			{
				case ContentAlignment.BottomLeft:
				case ContentAlignment.BottomCenter:
				case ContentAlignment.BottomRight:
					// Bottom placements keep a 2-pixel margin; with Bottom 200 and height 50, Y
					// becomes 148.
					drawRect.Y = drawRect.Bottom - height - 2;
					break;
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.MiddleRight:
					// Top alignments fall through both cases and keep the original Y.
					drawRect.Y = drawRect.Top + (drawRect.Height - height) / 2;
					break;
			}
			switch (this.alignment)
			{
				case ContentAlignment.BottomLeft:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.TopLeft:
					break;
				case ContentAlignment.BottomCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.TopCenter:
					// An image wider than drawRect gives a negative offset and is centred
					// overflowing both sides.
					drawRect.X += (drawRect.Width - width) / 2;
					break;
				case ContentAlignment.BottomRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.TopRight:
					// Right placements keep the same 2-pixel margin as bottom ones.
					drawRect.X = drawRect.Right - width - 2;
					break;
			}
			drawRect.Width = width;
			drawRect.Height = height;
			return drawRect;
		}

		/// <summary>
		/// Wash Image acording to WashMode and WashColor
		/// the washed image is stored in washedImage variable
		/// </summary>
		private void WashImage()
		{
			// Release the old bitmap first because every call rebuilds it from scratch.
			if (this.washedImage != null)
			{
				// dispose current washed image before creating a new one
				this.washedImage.Dispose();
				this.washedImage = null;
			}

			if (this.image != null)
			{
				// A copy is needed when masking or washing; System mode always washes, so it
				// always makes a copy.
				if ((this.maskColor != Color.Empty || this.washMode == WashMode.System) || this.washColor != Color.Empty)			
				{
					// Work on a copy so the caller's Image is never altered.
					this.washedImage = new Bitmap(this.image);
					if (this.maskColor != Color.Empty)
						this.washedImage.MakeTransparent(this.maskColor);

					Color toWash = this.washColor;
					if (this.washMode == WashMode.System)
					{
						// Under the Office 2003 themed look the theme background colour is used;
						// otherwise the system dark control colour.
						if (this.ExplorerBar != null && this.ExplorerBar.ThemedAreas != ThemedArea.None
							&& VisualRenderer.UsesVisualStyles(this.ExplorerBar.VisualStyle == VisualStyle.Office2003))
                        {
                            VisualRenderer visualStyle = new VisualRenderer(null, null, null);
							toWash = visualStyle.GroupBackColor;
							// The style object is created only to read one colour and is freed at
							// once.
							visualStyle.DisposeResources();
							visualStyle = null;
                        }
						else
							toWash = SystemColors.ControlDark;
					}

					// finally wash the image with the determined color
					if (toWash != Color.Empty)
						this.WashBitmap(washedImage, toWash, 127);
				}
			}
		}

		/// <summary>
		/// Washes a bitmap.
		/// </summary>
		/// <param name="image">Bitmap to be washed</param>
		/// <param name="washColor">Color used to wash the image with.</param>
		/// <param name="cutOff">Brightness that separates the light pixels from the dark ones.</param>
		private void WashBitmap(Bitmap image, Color washColor, int cutOff)
		{
			Graphics g = Graphics.FromImage(image);
			int imgHeight = image.Height;
			int imgWidth = image.Width;
			for (int y = 0; y < imgHeight; y++)
			{
				for (int x = 0; x < imgWidth; x++)
				{

					Color c = image.GetPixel(x, y);
					if (c.A != 0)
					{
						// Geometric mean of R, G and B as brightness; any zero channel gives 0, so
						// such pixels count as dark. The product is at most 255^3, which fits in
						// an int.
						int cScale = (int) Math.Pow(c.R * c.G * c.B, 1.0 / 3);
						Color calc = c;
						// Above cutOff, pixels fade from washColor toward white; at or below it,
						// from black toward washColor. With cutOff 127, brightness 191 gives ratio
						// 0.5.
						if (cScale > cutOff)
						{
							float calcScale = ((float) cScale - (float) cutOff) / ((float) 255 - cutOff);
							calc = GetColor(c.A, Color.White, washColor, calcScale);
						}
						else
						{
							float calcScale = ((float) cScale) / ((float) cutOff);
							calc = GetColor(c.A, washColor, Color.Black, calcScale);
						}
						// Original alpha is kept so mask transparency survives the wash.
						image.SetPixel(x, y, calc);
					}
				}
			}
			// GetPixel and SetPixel work on the bitmap directly; the Graphics object is not used
			// for drawing.
			g.Dispose();
		}

		private Color GetColor(int alpha, Color c1, Color c2, float ratio)
		{
			// ratio weights c1; at ratio 1 the result is c1, at 0 it is c2.
			int r = (int) ((c1.R * ratio) + (c2.R * (1.0f - ratio)));
			int g = (int) ((c1.G * ratio) + (c2.G * (1.0f - ratio)));
			int b = (int) ((c1.B * ratio) + (c2.B * (1.0f - ratio)));
			return Color.FromArgb(alpha, r, g, b);
		}
#endregion
	}
}
