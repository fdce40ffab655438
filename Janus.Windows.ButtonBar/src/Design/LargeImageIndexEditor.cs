/*
 * Drop-down editor for an index into a ButtonBar's LargeImageList. EditValue finds the owning
 * ButtonBar from the edited item or bar. SetEditorProps fills an owner-drawn list box with a
 * "(none)" entry plus one entry per image, and EditValue returns the Key of the entry selected
 * when the drop-down closes. Each entry is a DictionaryEntry whose Key is the index (-1 for none)
 * and whose Value is its label. The large and svc fields are set during EditValue and read later
 * by PaintItem and listBox_MouseUp, so those handlers rely on that order.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms.Design;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;

namespace Janus.Windows.ButtonBar.Design
{
	[EditorBrowsable(EditorBrowsableState.Never), Browsable(false)]	
	public class LargeImageIndexEditor : UITypeEditor
	{
		#region Members
		/// <summary>
		/// Image list captured by SetEditorProps and read by PaintItem for every row the list box
		/// draws.
		/// </summary>
		private ImageList large;
		/// <summary>
		/// Editor service from the most recent EditValue call; listBox_MouseUp uses it to close the
		/// drop-down.
		/// </summary>
		private IWindowsFormsEditorService svc = null;
		#endregion
		#region Constructor
		public LargeImageIndexEditor()
		{
		}
		#endregion
		#region Methods
		/// <summary>
		/// Entry 0 is always "(none)" and image i sits at list position i + 1. For example, with
		/// four images and imageIndex 2, position 3 is selected. An index not found in the list,
		/// including -1, falls back to selecting "(none)".
		/// </summary>
		protected virtual void SetEditorProps(ButtonBar buttonBar, int imageIndex, ListBox editor)
		{
			editor.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.PaintItem);
			editor.DrawMode = DrawMode.OwnerDrawFixed;
			// Rows are four pixels taller than the font's line height, leaving a margin around the
			// preview box and the label.
			editor.ItemHeight = (int) (editor.Font.GetHeight()) + 4;

			int selectedIndex= -1;
			large = buttonBar.LargeImageList;
			editor.Items.Add(new DictionaryEntry(-1, "(none)"));

			if (large != null)
			{
				for (int i= 0; i < large.Images.Count; i++)
				{
					editor.Items.Add(new DictionaryEntry(i, "(" + i+ ")"));

					if (i == imageIndex)
                        selectedIndex= editor.Items.Count - 1;						
				}
			}

			if (selectedIndex== -1)
				editor.SelectedIndex= 0;
			else
				editor.SelectedIndex= selectedIndex;

			editor.BorderStyle= System.Windows.Forms.BorderStyle.None;
		}
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			if (context != null && context.Instance != null && provider != null)
			{
				svc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				
				if (svc != null)
				{
					ButtonBar buttonBar= null;
	
					// Items reach their bar through their ButtonBar property, and any other
					// instance type throws InvalidOperationException.
					if(context.Instance is ButtonBarItem)
						buttonBar= ((ButtonBarItem)context.Instance).ButtonBar;
					else if(context.Instance is ButtonBar)
						buttonBar= (ButtonBar)context.Instance;
					else
					 throw new InvalidOperationException();

					ListBox listBox= new ListBox();
					listBox.MouseUp += new System.Windows.Forms.MouseEventHandler(this.listBox_MouseUp);
					
					// The current value must be a boxed int index.
					SetEditorProps(buttonBar,(int)value, listBox);

					// DropDownControl returns only once the drop-down closes, so the selection
					// read next is final. If the user dismisses the drop-down without clicking,
					// the preselected entry comes back: the old index if it was in range,
					// otherwise -1.
					svc.DropDownControl(listBox);
					value = ((DictionaryEntry)listBox.SelectedItem).Key;
				}
			}
			return value;
		}
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context)
		{
			if (context != null && context.Instance != null)
				return UITypeEditorEditStyle.DropDown; 
			return base.GetEditStyle (context);
		}
		private void listBox_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (svc != null)
			{
				svc.CloseDropDown();
			}
		}
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			// A preview is drawn only for a ButtonBarItem already attached to a ButtonBar; a
			// ButtonBar instance itself gets none.
			if (context != null && context.Instance is ButtonBarItem)
			{
				if (((ButtonBarItem)context.Instance).ButtonBar!= null)
					return true;
			}
			return false;
		}
		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				ButtonBar buttonBar= null;

				if(e.Context.Instance is ButtonBarItem)
					buttonBar= ((ButtonBarItem)e.Context.Instance).ButtonBar;
				else
					return;
				
				if ( buttonBar != null)
				{
					// An index beyond the image list throws from the Images indexer; the catch
					// turns that, or any drawing failure, into a blank window-coloured preview.
					int imageIndex= (int)e.Value;
					if (imageIndex != -1 && buttonBar.LargeImageList != null)
					{
						try
						{
							System.Drawing.Image image= buttonBar.LargeImageList.Images[imageIndex];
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
		/// <summary>
		/// Draws one list row: an 18-pixel-wide box at the left holding the image scaled to fit,
		/// then the label left-aligned and vertically centred in the space to its right.
		/// </summary>
		private void DrawItem(Graphics g, Rectangle r, int imageIndex, Color fc, ImageList imageList)
		{

			Rectangle emptyBox= new Rectangle(r.Left + 1, r.Top + 1, 18, r.Height - 2);
			// Filling and drawing use the rectangle that PaintHelper.DrawBorder returns after
			// outlining the box.
			emptyBox = PaintHelper.DrawBorder(g, SystemPens.WindowFrame, emptyBox);
			g.FillRectangle(SystemBrushes.Window, emptyBox);

			string s = "";
			if (imageIndex == -1)
				s = "(none)";
			else 
			{
				if (imageList != null)
				{
					// The whole image, taken from its ImageSize source rectangle, is scaled into
					// the box.
					g.DrawImage(imageList.Images[imageIndex], 
						emptyBox, 0, 0, imageList.ImageSize.Width, imageList.ImageSize.Height, 
						System.Drawing.GraphicsUnit.Pixel);
				}

				s = "(" + imageIndex + ")";
			}

			if (s.Length > 0)
			{
			
				StringFormat sf = new StringFormat(StringFormatFlags.NoWrap);
				sf.Alignment = StringAlignment.Near;
				sf.LineAlignment = StringAlignment.Center;
				Font f= new Font("Arial", 8 );
				Brush b = new SolidBrush(fc);
			
				// The text area starts one pixel right of the box. For example, a 200-pixel row
				// with a box that stays 18 wide leaves 200 - 18 - 2 = 180 pixels.
				emptyBox= new Rectangle(emptyBox.Right + 1, r.Top, r.Width - emptyBox.Width - 2, r.Height);
				g.DrawString(s, f, b, emptyBox, sf);
				b.Dispose();
				b = null;
				f.Dispose();
			}
		}
		private void PaintItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
		{
			// The background is painted first so the selection highlight sits behind the box and
			// label, and e.ForeColor matches the selected or normal state.
			e.DrawBackground();
			if (e.Index != -1)
			{
				ListBox listBox = (ListBox)sender;
				DictionaryEntry entry= (DictionaryEntry)listBox.Items[e.Index];
				int iconIndex = (int)entry.Key;
				DrawItem(e.Graphics, e.Bounds, iconIndex, e.ForeColor, large);
			}
		}		
		#endregion
	}
}
