/*
 * Gives ExplorerBar groups and items a drop-down for choosing an image index from the owning
 * ExplorerBar's ImageList. EditValue finds the owning bar and fills an owner-drawn ListBox through
 * SetEditorProps, with a "(None)" entry for -1 plus one entry per image. It opens the list through
 * the editor service and returns the selected entry's index once a mouse-up closes the drop-down.
 * The imageList and iEditor fields carry state from EditValue to the ListBox event handlers, so
 * they hold whatever the latest edit set. PaintValue draws the indexed image as the grid's
 * preview, for items only.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Drawing;
using System.Drawing.Text;
using System.Drawing.Design;
using System.Windows.Forms;
using System.Windows.Forms.Design;

namespace Janus.Windows.ExplorerBar.Design
{
	[EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
	public class ImageIndexEditor : UITypeEditor
	{
		/// <summary>
		/// Set in SetEditorProps and read by draw_image_item to draw each entry's thumbnail.
		/// </summary>
		private ImageList imageList;
		/// <summary>
		/// Editor service of the current EditValue call; outkey uses it to close the drop-down.
		/// </summary>
		IWindowsFormsEditorService iEditor = null;
			
		public ImageIndexEditor()
		{

		}

		/// <summary>
		/// An entry's position equals its image index plus 1, because "(None)" takes position 0;
		/// imageIndex 2 selects position 3. An index with no matching image, or a missing
		/// ImageList, selects "(None)".
		/// </summary>
		protected virtual void SetEditorProps(ExplorerBar explorerBar, int imageIndex, ListBox editor)
		{
			editor.DrawItem += new DrawItemEventHandler(this.draw_image_item);
			editor.DrawMode = DrawMode.OwnerDrawFixed;
			// Row height is the font height plus 4 pixels of padding.
			editor.ItemHeight = (int)editor.Font.GetHeight() + 4;

			int selection = -1;
			imageList = explorerBar.ImageList;

			//First one is for None (-1)
			editor.Items.Add(new ON(-1, "(None)"));
			if(imageList != null)
			{
				for(int i=0; i < imageList.Images.Count; i++)
				{
					editor.Items.Add(new ON(i, "Image " + i));
					if(i == imageIndex)
					{
						selection = editor.Items.Count -1;
					}
				}
			}
			if(selection == -1)
				editor.SelectedIndex = 0;
			else
				editor.SelectedIndex = selection;

			editor.BorderStyle = System.Windows.Forms.BorderStyle.None;
		}
		
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{	
			if (context != null && context.Instance != null && provider != null)
			{
				iEditor = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (iEditor != null)
				{

					ExplorerBar explorerBar = null;
					// Any other instance type throws InvalidOperationException.
					if(context.Instance is ExplorerBarGroup)
						explorerBar = ((ExplorerBarGroup)context.Instance).ExplorerBar;
					else if(context.Instance is ExplorerBarItem)
						explorerBar = ((ExplorerBarItem)context.Instance).ExplorerBar;
					else
						throw new InvalidOperationException();
					
					ListBox editor = new ListBox();
					editor.MouseUp += new MouseEventHandler(outkey);
					// (int)value requires the property value to be a boxed int.
					SetEditorProps(explorerBar, (int)value, editor);

					// DropDownControl blocks until the drop-down closes, so the selection read
					// next is the final choice.
					iEditor.DropDownControl(editor);
					// The base SetEditorProps always selects an entry, so SelectedItem is set even
					// if the drop-down closes without a click.
					value = ((ON)editor.SelectedItem).Object;
				}
			}
			return value;
		}
		
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
				return UITypeEditorEditStyle.DropDown;
			else
				return base.GetEditStyle (context);
		}
		
		/// <summary>
		/// Any mouse-up in the list closes the drop-down, which keeps the entry under the click as
		/// the selection.
		/// </summary>
		private void outkey(object sender, MouseEventArgs e)
		{
			if (iEditor != null)
				iEditor.CloseDropDown();
		}

		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			// Previews are offered only for items whose ExplorerBar is set; groups get none even
			// though EditValue accepts them.
			if (context != null && context.Instance is ExplorerBarItem && ((ExplorerBarItem)context.Instance).ExplorerBar != null)
				return true;
			else
				return false;
		}

		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				ExplorerBar explorerBar = null;
				if (e.Context.Instance is ExplorerBarItem)
				{
					explorerBar = ((ExplorerBarItem)e.Context.Instance).ExplorerBar;
				}
				else
					return;

				if (explorerBar != null)
				{
					int imageIndex = (int)e.Value;
                    // -1 or a missing ImageList paints a blank; an index with no image throws
                    // inside the try and also ends in the blank fill.
                    if (imageIndex != -1 && explorerBar.ImageList != null)
					{
						try
						{
                            Image image = explorerBar.ImageList.Images[imageIndex];
							e.Graphics.DrawImage(image, e.Bounds, 0, 0, image.Width, image.Height, GraphicsUnit.Pixel);
							return;
						}
						catch
						{
						}
					}
					e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
				}
			}
		}

        private void DrawImage(Graphics g, Rectangle bounds, int imageIndex, Color textColor, ImageList imageSmall)
        {
            // The thumbnail box is 18 pixels wide, inset 1 pixel from the row's left, top and
            // bottom.
            Rectangle itemRect = new Rectangle(bounds.Left + 1, bounds.Top + 1, 18, bounds.Height - 2);

            // The rectangle returned by PaintHelper.DrawBorder is the one filled and drawn into.
            itemRect = PaintHelper.DrawBorder(g, SystemPens.WindowFrame, itemRect);
            g.FillRectangle(SystemBrushes.Window, itemRect);

            string imageText = "";
            if (imageIndex == -1)
            {
                imageText = "(None)";
            }
            else
            {
                if (imageSmall != null)
                    g.DrawImage(imageSmall.Images[imageIndex], itemRect, 0, 0, imageSmall.ImageSize.Width, imageSmall.ImageSize.Height, GraphicsUnit.Pixel);
                imageText = "Image " + imageIndex;
            }

	        // draw the text next to it
	        if (imageText.Length > 0)
	        {
		        Font font = new Font("Tahoma", 8);
		        // Text starts 1 pixel right of the box, takes the remaining row width, and is
		        // centred vertically without wrapping.
		        Rectangle textRect = new Rectangle(itemRect.Right + 1, bounds.Top, bounds.Width - itemRect.Width - 2, bounds.Height);
		        StringFormat sf = new StringFormat(StringFormatFlags.NoWrap);
		        sf.HotkeyPrefix = HotkeyPrefix.Show;
		        sf.Alignment = StringAlignment.Near;
		        sf.LineAlignment = StringAlignment.Center;
		        Brush textBrush = new SolidBrush(textColor);
		        g.DrawString(imageText, font, textBrush, textRect, sf);
		        textBrush.Dispose();
                textBrush = null;
		        font.Dispose();
	        }
        }
        
        private void draw_image_item(object sender, DrawItemEventArgs e)
        {
	        e.DrawBackground();
            // Index -1 arrives when there is no item to draw, so only the background is painted.
            if (e.Index != -1)
            {
                ON objectNamePair = (ON)((ListBox)sender).Items[e.Index];
                // Each entry's Object holds the image index, -1 for "(None)".
                int imageIndex = (int)objectNamePair.Object;
                DrawImage(e.Graphics, e.Bounds, imageIndex, e.ForeColor, imageList);
            }
        }
    }
}
