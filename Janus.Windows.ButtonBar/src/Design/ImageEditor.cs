/*
 * Lets a property grid pick an image from a file and shows the current image as a small preview
 * beside the value. GetEditStyle and GetPaintValueSupported opt in only when a component instance
 * is present. EditValue then opens a file dialog and loads the chosen file. PaintValue scales the
 * image into the preview bounds, or fills them with the window colour when there is no image or
 * drawing fails.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using System.IO;
namespace Janus.Windows.ButtonBar.Design
{
	public class ImageEditor : UITypeEditor
	{
		#region Methods
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			// Without a component instance or a service provider, no dialog opens and the value is
			// returned unchanged.
			if (context == null || context.Instance == null || provider == null)
				return value;
			
			OpenFileDialog dlg= new OpenFileDialog();
			dlg.Filter= "Bitmaps (*.bmp; *.jpg; *.gif)|*.bmp;*.jpg;*.gif|All files (*.*)|*.*";
			DialogResult dialogResult= dlg.ShowDialog();
			
			// Cancelling the dialog, or choosing a path that no longer exists, keeps the previous
			// value.
			if (dialogResult==DialogResult.OK)
			{
				FileInfo fileInfo= new FileInfo(dlg.FileName);
				if (fileInfo.Exists)
					value= System.Drawing.Image.FromFile(dlg.FileName);
			}
			return value;
		}
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
				return UITypeEditorEditStyle.Modal; 
			return base.GetEditStyle (context);
		}
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null )
				return true;
			return false;
		}
		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				System.Drawing.Image img= e.Value as System.Drawing.Image;
				if (img != null)
				{
					try
					{
						e.Graphics.DrawImage(img, e.Bounds, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel);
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
		#endregion
	}
}
