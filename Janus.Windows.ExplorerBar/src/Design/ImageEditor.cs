/*
 * Lets a property grid edit an image property through a modal file dialog and preview the current
 * image beside the value. GetEditStyle asks for the modal style, so the grid calls EditValue,
 * which loads the chosen file into a new Image. PaintValue draws whatever Image the property
 * holds, or a window-coloured fill otherwise.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.ExplorerBar.Design
{
	public class ImageEditor : UITypeEditor
	{
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            // Without a target instance and a service provider, the incoming value is returned
            // unchanged.
            if (context != null && context.Instance != null && provider != null)
            {
                OpenFileDialog fileDialog = new OpenFileDialog();
                fileDialog.Filter = "Image files (*.jpg, *.jpeg, *.gif, *.bmp, *.png)|*.jpg; *.jpeg; *.gif;*.bmp; *.png|JPG (*.jpg)|*.jpg|JPEG (*.jpeg)|*.jpeg|GIF (*.gif)|*.gif|BMP (*.bmp)|*.bmp|PNG (*.png)|*.png";

                DialogResult result = fileDialog.ShowDialog();
                // Cancelling the dialog, or choosing a file that no longer exists, keeps the
                // previous value.
                if (result == DialogResult.OK)
                {
                    System.IO.FileInfo fi = new System.IO.FileInfo(fileDialog.FileName);
                    if (fi.Exists)
                    {
                        value = Image.FromFile(fileDialog.FileName);
                    }
                }
            }
            return value;
        }
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
				return UITypeEditorEditStyle.Modal;
			else
				return base.GetEditStyle (context);
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
				return true;
			else
				return false;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				Image image = e.Value as Image;
				if (image != null)
				{
					try
					{
						// The whole source image is scaled into the small preview rectangle; any
						// drawing exception is swallowed and falls through to the blank fill
						// below.
						e.Graphics.DrawImage(image, e.Bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
						return;
					}
					catch
					{
					}
				}
				// Reached when the value is not an Image or drawing it failed.
				e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
			}
		}
	}
}
