/*
 * Lets a property grid pick an image file through a modal open dialog and shows a preview beside
 * the value. EditValue returns the loaded image or the old value. PaintValue draws the edited
 * instance's Image property into the preview box.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine.Design
{
    /// <summary>
    /// Description for ImageEditor.
    /// </summary>
    public class ImageEditor : UITypeEditor
    {
        /// <summary>
        /// Gets an editor for an obeject.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if (context != null && context.Instance != null && provider != null)
            {
                OpenFileDialog openFile = new OpenFileDialog();
                openFile.Filter = "Image files (*.bmp, *.gif, *.jpg, *.png)|*.bmp;*.gif;*.jpg;*.png";
                DialogResult result = openFile.ShowDialog();
                // If the dialog is cancelled or the file is gone, the incoming value is returned
                // as it was.
                if (result == DialogResult.OK)
                {

                    FileInfo file = new FileInfo(openFile.FileName);
                    if (file.Exists)
                    {
                        // Image.FromFile throws on a file it cannot decode, and nothing here
                        // catches that.
                        value = Image.FromFile(openFile.FileName);
                    }
                }
            }
            return value;
        }

        public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
                return UITypeEditorEditStyle.Modal;

            return base.GetEditStyle(context);
        }

        /// <summary>
        /// Gets a value indicating wheter it does paints.
        /// </summary>
        public override bool GetPaintValueSupported(ITypeDescriptorContext context)
        {
            // A preview is offered only with an instance, because PaintValue reads its image from
            // the instance.
            if (context != null && context.Instance != null)
                return true;
            return false;
        }

        /// <summary>
        /// Paints the image in the graphics provided.
        /// </summary>
        public override void PaintValue(PaintValueEventArgs e)
        {
            if (e.Context != null && e.Context.Instance != null)
            {
                // Looks up a property named "Image" on the edited instance rather than using
                // e.Value. Without such a property, nothing is drawn.
                PropertyDescriptor descriptorImage = TypeDescriptor.GetProperties(e.Context.Instance)["Image"];
                if (descriptorImage != null)
                {
                    Image image = (Image)descriptorImage.GetValue(e.Context.Instance);
                    if (image != null)
                    {
                        try
                        {
                            // Scales the whole source image into e.Bounds. If drawing fails, the
                            // box is filled with the window colour instead.
                            e.Graphics.DrawImage(image, e.Bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
                        }
                        catch
                        {
                            e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
                        }
                    }
                    else
                        e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
                }
            }
        }
    }
}
