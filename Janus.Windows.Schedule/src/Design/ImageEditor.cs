/*
 * Provides a property-grid editor for Image values. A modal edit opens a file dialog, with its
 * filter taken from ScheduleStrings, and loads the chosen file as an Image. The grid's value box
 * shows a thumbnail of the current value. Every member acts only when the context and its Instance
 * are both non-null; otherwise it falls back to default behaviour.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Design;
using System.IO;
using System.Windows.Forms;

namespace Janus.Windows.Schedule.Design
{
    public class ImageEditor : UITypeEditor
    {
        /// <summary>
        /// Returns the incoming value unchanged when the context, instance or provider is missing,
        /// the dialog is cancelled, or the chosen file no longer exists.
        /// </summary>
        public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
        {
            if ( context != null && context.Instance != null)
            {
                if (provider != null)
                {
                    OpenFileDialog openFileDialog = new OpenFileDialog();

                    openFileDialog.Filter = ScheduleStrings.GetString("ImagesFilter");
                    DialogResult result = openFileDialog.ShowDialog();
                    if ( result == DialogResult.OK)
                    {
                        FileInfo fileInfo = new FileInfo(openFileDialog.FileName);
                        // The file may have been removed after the dialog closed, so the old value
                        // is kept rather than loading a missing path.
                        if ( fileInfo.Exists )
                            value = Image.FromFile(openFileDialog.FileName);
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
        public override bool GetPaintValueSupported(ITypeDescriptorContext context)
        {
            if (context != null && context.Instance != null)
                return true;
            return false;
        }
        public override void PaintValue(PaintValueEventArgs e)
        {
            if (e.Context != null && e.Context.Instance != null)
            {
                Image img = e.Value as Image;
                if (img != null)
                {
                    try
                    {
                        // Scales the whole source image, from pixel 0,0 to its full width and
                        // height, into the thumbnail bounds; if drawing throws, control falls
                        // through to the plain fill below.
                        e.Graphics.DrawImage(img, e.Bounds, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel);
                        return;
                    }
                    catch { }
                }
                // Reached when the value is not an Image or drawing it failed, so the box shows an
                // empty window-coloured square.
                e.Graphics.FillRectangle(System.Drawing.SystemBrushes.Window, e.Bounds);
            }
        }

    }
}
