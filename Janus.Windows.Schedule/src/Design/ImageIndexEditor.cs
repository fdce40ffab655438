/*
 * Provides the design-time drop-down for choosing an image index on a Schedule. EditValue creates
 * a list box, and selectListBox fills it with an optional background entry (-2), a "(none)" entry
 * (-1) and one entry per image in the schedule's image list. The drop-down then opens and closes
 * on mouse release, and the selected entry's value is returned. selectListBox stores the image
 * list and background image in fields that drawItem and drawTheRow read while rows paint, so it
 * must run before the drop-down is shown. PaintValue draws the current value's thumbnail beside
 * the grid entry.
 */
namespace Janus.Windows.Schedule.Design {
	using System;
	using System.Drawing;
	using System.Windows.Forms;
	using System.Windows.Forms.Design;
	using System.ComponentModel;
	using System.Drawing.Design;

    [EditorBrowsable(EditorBrowsableState.Advanced), Browsable(false)]
    public class ImageIndexEditor : UITypeEditor {
		/// <summary>
		/// Fetched from the provider on each EditValue call; listClick uses it to close the
		/// drop-down.
		/// </summary>
		private IWindowsFormsEditorService edSvc = null;
		/// <summary>
		/// Set by selectListBox and read by drawItem when rows are painted.
		/// </summary>
		private ImageList myImages;
                private Image backgroundImage;

		public ImageIndexEditor() {
		}

		private void selectListBox(Schedule sched, int currentSelected, Image backgroundImage, ListBox list) {
			list.DrawItem += new DrawItemEventHandler(this.drawItem);
			list.DrawMode = DrawMode.OwnerDrawFixed;
			// Rows are the font height plus 4 pixels; drawTheRow insets its swatch one pixel top
			// and bottom.
			list.ItemHeight = (int)list.Font.GetHeight() + 4;
			int checkIndex = -1;
                        this.backgroundImage = backgroundImage;
			myImages = sched.GetImageList();
			list.DisplayMember = "Str";
			
			if (backgroundImage != null) {
				// The -2 entry is offered only when the property has a background image, and it
				// comes first, ahead of "(none)".
				list.Items.Add(new ListEntry(-2, "(Background image)"));
			}
			list.Items.Add(new ListEntry(-1, "(none)"));
			if (currentSelected == -1) {
				// Count-1 is the row just added, so checkIndex records which row holds the current
				// value.
				checkIndex = list.Items.Count-1;
			}
			if (myImages != null) {
				for (int baseImagesCounter=0;baseImagesCounter<myImages.Images.Count;baseImagesCounter++) {
					// Example: with three images and no background image, the rows are (none),
					// Index 0, Index 1 and Index 2, so a current value of 1 selects row 2.
					list.Items.Add(new ListEntry(baseImagesCounter, "Index " + baseImagesCounter));
					if (baseImagesCounter == currentSelected) {
						checkIndex = list.Items.Count-1;
					}
				}
			}
					
			// When the current value is -2 or out of range, the first row is selected, so a -2
			// value lands on the background entry only when that entry exists.
			if (checkIndex == -1) {
				list.SelectedIndex = 0;
			}
			else {
				list.SelectedIndex = checkIndex;
			}
			list.BorderStyle = BorderStyle.None;
                }

		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value) {
			if ((context != null) && (context.Instance != null) && (provider != null)) {
				this.edSvc = (IWindowsFormsEditorService)provider.GetService(typeof(IWindowsFormsEditorService));
				if (edSvc != null) {
					Schedule mySchedule = null;
					// Only a Schedule can supply the images, so any other instance gets its value
					// back unchanged.
					if (context.Instance is Schedule) {
						mySchedule = (Schedule)context.Instance;
					}
					else {
                        return value;
					}
					ListBox finalList = new ListBox();
					finalList.MouseUp += new MouseEventHandler(this.listClick);
                                        Image childBackgroundImage = null;
					// Each of the three mouse-down properties maps to a fixed slot in the
					// background image list (2, 4 and 3). Other properties get no background
					// entry.
					if (context.PropertyDescriptor.Name == "EntryMouseDownSelectBarImageIndex") {
						childBackgroundImage = mySchedule.GetBackgroundImageList()[2];
					}
					else if (context.PropertyDescriptor.Name == "EntryMouseDownBackgroundImageIndex") {
						childBackgroundImage = mySchedule.GetBackgroundImageList()[4];
					}
					else if (context.PropertyDescriptor.Name == "EntryMouseDownHotTodaySelectBarImageIndex") {
						childBackgroundImage = mySchedule.GetBackgroundImageList()[3];
					}
                                        this.selectListBox(mySchedule, (int)value, childBackgroundImage, finalList);
					// DropDownControl returns once the drop-down closes, here through listClick on
					// mouse up, so the selection read next is the final pick.
					edSvc.DropDownControl(finalList);
					value = ((ListEntry)finalList.SelectedItem).Object;
				}
			}
			return value;
                }

		/// <summary>
		/// Any context with an instance gets the drop-down style, whatever the instance type.
		/// </summary>
		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) {
			if ((context != null) && (context.Instance != null)) {
				return UITypeEditorEditStyle.DropDown;
                        }
			return base.GetEditStyle(context);
		}

		private void listClick(object sender, MouseEventArgs e) {
			if (this.edSvc != null) {
				edSvc.CloseDropDown();
			}
		}
		
		public override bool GetPaintValueSupported(ITypeDescriptorContext context) {
			if ((context != null) && (context.Instance is Schedule)) {
				return true;
			}

			return false;
                }
		
		public override void PaintValue(PaintValueEventArgs e) {
			if ((e.Context != null) && (e.Context.Instance != null)) {
				Schedule sched = (Schedule)e.Context.Instance;
				// The cell is cleared first, so values with nothing to draw leave a blank box.
				e.Graphics.FillRectangle(SystemBrushes.Window, e.Bounds);
				int checkIndex = (int)e.Value;
				ImageList checkImageList = sched.GetImageList();
				// The bounds check means -1 and indexes past the end of the list draw no list
				// image.
				if (checkImageList != null && checkIndex >= 0 && checkIndex < checkImageList.Images.Count) {
					e.Graphics.DrawImage(checkImageList.Images[checkIndex], e.Bounds, 0, 0, checkImageList.ImageSize.Width, checkImageList.ImageSize.Height, GraphicsUnit.Pixel);
				}
				// -2 uses the same property-to-slot mapping as EditValue.
				if (checkIndex == -2) {
					Image backgroundImage = null;
					if (e.Context.PropertyDescriptor.Name == "EntryMouseDownSelectBarImageIndex") {
						backgroundImage = sched.GetBackgroundImageList()[2];
					}
					else if (e.Context.PropertyDescriptor.Name == "EntryMouseDownBackgroundImageIndex") {
						backgroundImage = sched.GetBackgroundImageList()[4];
					}
					else if (e.Context.PropertyDescriptor.Name == "EntryMouseDownHotTodaySelectBarImageIndex") {
						backgroundImage = sched.GetBackgroundImageList()[3];
					}
					if (backgroundImage != null) {
						e.Graphics.DrawImage(backgroundImage, e.Bounds, 0, 0, backgroundImage.Width, backgroundImage.Height, GraphicsUnit.Pixel);
					}
				}
			}
                }

		private void drawItem(object sender, DrawItemEventArgs e) {
			e.DrawBackground();
			// An index of -1 means there is no item, so only the background is painted.
			if (e.Index != -1) {
				ListEntry myEntry = (ListEntry)((ListBox)sender).Items[e.Index];
                                this.drawTheRow(e.Graphics, e.Bounds, (int)myEntry.Object, e.ForeColor, myImages);
                        }
                }

                private void drawTheRow(Graphics g, Rectangle itemRectangle, int imageIndex, Color foreColor, ImageList myBaseImages) {
			// The swatch is 18 pixels wide and inset one pixel from the row's left and top. The
			// rectangle DrawBorder returns is filled and used as the image area.
			Rectangle drawRectangle = new Rectangle(itemRectangle.Left+1, itemRectangle.Top+1, 18, itemRectangle.Height-2);
			drawRectangle = Utilities.DrawBorder(g, SystemPens.WindowFrame, drawRectangle);
			g.FillRectangle(SystemBrushes.Window, drawRectangle);
			string theString = "";
			
			if (imageIndex == -2) {
                                // Only the top-left 16 by 16 pixels of the background image are
                                // taken, scaled into the swatch.
                                g.DrawImage(this.backgroundImage, drawRectangle, 0, 0, 16, 16, GraphicsUnit.Pixel);
				theString = "(Background image)";
			}
			else if (imageIndex == -1) {
				theString = "(none)";
			}
			else {
				// List images are drawn at their full ImageSize, scaled into the swatch.
				g.DrawImage(myBaseImages.Images[imageIndex], drawRectangle, 0, 0, myBaseImages.ImageSize.Width, myBaseImages.ImageSize.Height, GraphicsUnit.Pixel);
				theString = "Index " + imageIndex;
			}

			if (theString.Length > 0) {
				Font drawFont = new Font("MS Sans Serif", 8);
				// The text box starts one pixel right of the swatch and spans the rest of the row.
				// The text is vertically centred and does not wrap.
				drawRectangle = new Rectangle(drawRectangle.Right+1, itemRectangle.Top, itemRectangle.Width-drawRectangle.Width-2, itemRectangle.Height);
				StringFormat format = new StringFormat(StringFormatFlags.NoWrap);
				format.Alignment = StringAlignment.Near;
				format.LineAlignment = StringAlignment.Center;
				SolidBrush vb = new System.Drawing.SolidBrush(foreColor);
				g.DrawString(theString, drawFont, vb, drawRectangle, format);
				// The brush and font are created for each row painted and disposed right after
				// drawing.
				vb.Dispose(); vb = null;
				drawFont.Dispose();
			}
                }
        }
}
