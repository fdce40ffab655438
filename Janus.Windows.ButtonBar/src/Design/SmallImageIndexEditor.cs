/*
 * Drop-down editor for an index into a ButtonBar's SmallImageList. It accepts groups, items and
 * the bar itself as the edited instance. EditValue resolves the owning ButtonBar, has
 * SetEditorProps fill an owner-drawn list box with a "(none)" entry and one entry per image, and
 * shows the list through the editor service. It then returns the Key of the selected
 * DictionaryEntry, where -1 means no image. The small and svc fields are set during EditValue and
 * read afterwards by PaintItem and listBox_MouseUp, so those handlers depend on that order.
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
	public class SmallImageIndexEditor : UITypeEditor
	{
		#region Members
		/// <summary>
		/// Image list captured by SetEditorProps so that PaintItem can draw a preview for each row.
		/// </summary>
		private ImageList small;
		/// <summary>
		/// Editor service from the latest EditValue call, used by listBox_MouseUp to close the
		/// drop-down.
		/// </summary>
		private IWindowsFormsEditorService svc= null;
		#endregion
		#region Constructor
		public SmallImageIndexEditor()
		{
		}
		#endregion
		#region Methods
		/// <summary>
		/// Position 0 is always "(none)" and image i goes at position i + 1. For example,
		/// imageIndex 1 with three images selects position 2. An index not present, including -1 or
		/// one past the end, selects "(none)" instead.
		/// </summary>
		protected virtual void SetEditorProps(ButtonBar buttonBar, int imageIndex, ListBox editor)
		{
			editor.DrawItem += new System.Windows.Forms.DrawItemEventHandler(this.PaintItem);
			editor.DrawMode = DrawMode.OwnerDrawFixed;
			// Row height is the font line height plus four pixels of margin for the preview box.
			editor.ItemHeight = (int) (editor.Font.GetHeight()) + 4;

			int selectedIndex= -1;
			small = buttonBar.SmallImageList;
						
			editor.Items.Add(new DictionaryEntry(-1, "(none)"));

			if (small != null)
			{
				for (int i= 0; i < small.Images.Count; i++)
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
	
					// Groups are tested first, then items, then the bar itself; any other instance
					// type throws InvalidOperationException.
					if(context.Instance is ButtonBarGroup)
						buttonBar= ((ButtonBarGroup)context.Instance).ButtonBar;
					else if(context.Instance is ButtonBarItem)
						buttonBar= ((ButtonBarItem)context.Instance).ButtonBar;
					else if(context.Instance is ButtonBar)
						buttonBar= (ButtonBar)context.Instance;
					else
					 throw new InvalidOperationException();

					ListBox listBox= new ListBox();
					listBox.MouseUp += new System.Windows.Forms.MouseEventHandler(this.listBox_MouseUp);
					
					// The value must be a boxed int index.
					SetEditorProps(buttonBar,(int)value, listBox);

					// DropDownControl returns only after the drop-down closes. If the user
					// dismisses it without clicking, the preselected entry is read next, so an
					// out-of-range old index comes back as -1.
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
		/// <summary>
		/// Any mouse-up inside the list, such as a click on an entry, closes the drop-down so
		/// EditValue can read the selection.
		/// </summary>
		private void listBox_MouseUp(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			if (svc != null)
			{
				svc.CloseDropDown();
			}
		}
		public override bool GetPaintValueSupported(ITypeDescriptorContext context)
		{
			if (context != null)
			{
				// Groups and items show a preview only once attached to a ButtonBar; other
				// instance types get none.
				if (context.Instance is ButtonBarGroup)
				{
					if ( ((ButtonBarGroup)context.Instance).ButtonBar!= null)
						return true;
				}
				else if (context.Instance is ButtonBarItem)
				{
					if (((ButtonBarItem)context.Instance).ButtonBar!= null)
						return true;
				}
			}
			return false;
		}
		public override void PaintValue(PaintValueEventArgs e)
		{
			if (e.Context != null && e.Context.Instance != null)
			{
				ButtonBar buttonBar= null;
	
				if(e.Context.Instance is ButtonBarGroup)
					buttonBar= ((ButtonBarGroup)e.Context.Instance).ButtonBar;
				else if(e.Context.Instance is ButtonBarItem)
					buttonBar= ((ButtonBarItem)e.Context.Instance).ButtonBar;
				else
					return;
				
				if ( buttonBar != null)
				{
					// The value must be a boxed int. An index past the end of SmallImageList
					// throws inside the try and yields a blank window-coloured preview.
					int imageIndex= (int)e.Value;
					if (imageIndex != -1 && buttonBar.SmallImageList != null)
					{
						try
						{
							System.Drawing.Image image= buttonBar.SmallImageList.Images[imageIndex];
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
		/// Draws one list row: the image scaled into an 18-pixel-wide bordered box at the left,
		/// with "(none)" or "(i)" beside it.
		/// </summary>
		private void DrawItem(Graphics g, Rectangle r, int imageIndex, Color fc, ImageList imageList)
		{

			Rectangle emptyBox= new Rectangle(r.Left + 1, r.Top + 1, 18, r.Height - 2);
			emptyBox = PaintHelper.DrawBorder(g, SystemPens.WindowFrame, emptyBox);
			g.FillRectangle(SystemBrushes.Window, emptyBox);

			string s = "";
			if (imageIndex == -1)
				s = "(none)";
			else 
			{
				if (imageList != null)
				{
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
			
				// The label area starts just right of the box. With a 150-pixel row and an
				// 18-pixel box it is 150 - 18 - 2 = 130 pixels wide.
				emptyBox= new Rectangle(emptyBox.Right + 1, r.Top, r.Width - emptyBox.Width - 2, r.Height);
				g.DrawString(s, f, b, emptyBox, sf);
				b.Dispose();
				b = null;
				f.Dispose();
			}
		}
		private void PaintItem(object sender, System.Windows.Forms.DrawItemEventArgs e)
		{
			// The background goes first, so the highlight for a selected row appears behind the
			// preview and label.
			e.DrawBackground();
			if (e.Index != -1)
			{
				ListBox listBox = (ListBox)sender;
				DictionaryEntry entry= (DictionaryEntry)listBox.Items[e.Index];
				int iconIndex = (int)entry.Key;
				DrawItem(e.Graphics, e.Bounds, iconIndex, e.ForeColor, small);
			}
		}		
		#endregion
	}
}
