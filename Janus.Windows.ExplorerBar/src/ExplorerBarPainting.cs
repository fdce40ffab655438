using System;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ExplorerBar
{
	public partial class ExplorerBar
	{
		// The container control painting last and an item image kept while one is moved; set by
		// ExplorerBarContainerControl.
		internal ExplorerBarContainerControl currentContainer;
		internal IDisposable movedItem;

		/// <summary>
		/// The background theme of the control.
		/// </summary>
		internal BackgroundThemeStyle BackgroundThemeStyle
		{
			get { return this.backgroundTheme; }
		}

		/// <summary>
		/// Asks for a new layout: the groups and items are measured again on the next paint.
		/// </summary>
		internal void RefreshLayout()
		{
			this.itemsMeasured = false;
			this.Invalidate(true);
		}

		/// <summary>
		/// Draws every visible group inside the clip rectangle: its header, then the body of an
		/// expanded group with its items. The groups are measured first when the layout is stale.
		/// </summary>
		private void DrawGroups(Graphics g, Rectangle clip)
		{
			ExplorerBarFormatStyle style = this.CreateDefaultAppearance();
			if (!this.itemsMeasured)
				this.MeasureGroups(g, style);

			foreach (ExplorerBarGroup group in this.groups)
			{
				if (!group.Visible)
					continue;
				if (group.ShowGroupCaption && group.HeaderBounds.IntersectsWith(clip))
					this.DrawSurfaceArea(g, ExplorerArea.GroupHeader, group);
				if (!group.Expanded || group.Container || group.ContainerBounds.IsEmpty || !group.ContainerBounds.IntersectsWith(clip))
					continue;
				if (group.Items.Count > 0)
					this.DrawSurfaceArea(g, ExplorerArea.Items, group.Items[0]);
				ExplorerBarFormatStyle itemsStyle = style.Merge(this.itemsFormatStyle).Merge(group.ItemsFormatStyle);
				this.DrawGroups(g, group, clip, itemsStyle, itemsStyle.ForeColor);
				if (this.UseFlatBorder(group))
					PaintHelper.DrawBorder(g, SystemPens.ControlDark, Rectangle.FromLTRB(group.ContainerBounds.Left, group.HeaderBounds.Bottom, group.ContainerBounds.Right, group.ContainerBounds.Bottom));
			}
			style.DisposeResources();
		}

		/// <summary>
		/// Draws the header of a group in its own bounds, as hot or not.
		/// </summary>
		private void DrawGroupHeader(Graphics g, ExplorerBarGroup group, bool hot, ExplorerBarFormatStyle style, bool collapsing)
		{
			this.DrawGroupHeader(g, group, group.HeaderBounds, style, hot);
		}

		/// <summary>
		/// Draws a group header: its background (themed or from the style), image, text in the
		/// style's font and color, and the expand and close buttons.
		/// </summary>
		private void DrawGroupHeader(Graphics g, ExplorerBarGroup group, Rectangle bounds, ExplorerBarFormatStyle style, bool hot)
		{
			if (bounds.Width <= 0 || bounds.Height <= 0)
				return;
			bool enabled = this.Enabled && group.Enabled;
			if (this.IsThemedArea(ThemedArea.GroupHeader) && style.BackgroundThemeStyle != BackgroundThemeStyle.None)
			{
				this.DrawControlBackground(g, style.BackgroundThemeStyle, bounds, bounds, ExplorerArea.GroupHeader, group.HeaderPressed, hot, enabled, false);
			}
			else
			{
				Brush back = style.GetBackgroundBrush(bounds);
				if (back != null)
					g.FillRectangle(back, bounds);
			}

			if (!group.ImageBounds.IsEmpty)
			{
				Image image = group.Image;
				if (image == null && this.imageList != null && group.ImageIndex >= 0 && group.ImageIndex < this.imageList.Images.Count)
					image = this.imageList.Images[group.ImageIndex];
				if (group.Icon != null)
					g.DrawIcon(group.Icon, group.ImageBounds);
				else if (image != null)
				{
					if (enabled)
						g.DrawImage(image, group.ImageBounds);
					else
						ControlPaint.DrawImageDisabled(g, image, group.ImageBounds.X, group.ImageBounds.Y, style.BackColor);
				}
			}

			using (StringFormat format = new StringFormat())
			{
				format.LineAlignment = StringAlignment.Center;
				format.Trimming = StringTrimming.EllipsisCharacter;
				format.FormatFlags |= StringFormatFlags.NoWrap;
				if (this.useMnemonic)
					format.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
				switch (this.GetAlignment(group.TextAlignment))
				{
					case Alignment.Center:
						format.Alignment = StringAlignment.Center;
						break;
					case Alignment.Far:
						format.Alignment = StringAlignment.Far;
						break;
				}
				Font font = style.GetFont(this.Font);
				if (enabled)
					g.DrawString(group.Text, font, style.ForeColorBrush, group.TextBounds, format);
				else
					this.DrawText(g, style.ForeColorAlphaMode, group.Text, font, format, group.TextBounds, true);
			}

			if (!group.ExpandButtonRect.IsEmpty && this.themeImages.Images.Count > 1)
				g.DrawImage(this.themeImages.Images[group.Expanded ? 1 : 0], group.ExpandButtonRect);
			if (group.ShowCloseButton)
				this.DrawCloseButton(g, group, style);
		}

		/// <summary>
		/// Draws the close button of a group header.
		/// </summary>
		private void DrawCloseButton(Graphics g, ExplorerBarGroup group, ExplorerBarFormatStyle style)
		{
			if (!group.InnerAreaBounds.IsEmpty && this.themeImages.Images.Count > 2)
				g.DrawImage(this.themeImages.Images[2], group.InnerAreaBounds);
		}

		/// <summary>
		/// Lays the control's back color over an area at the given alpha (0 to 255), so what was
		/// drawn there shows faded.
		/// </summary>
		private void FadeOut(Graphics g, Rectangle rect, int alpha)
		{
			if (rect.Width <= 0 || rect.Height <= 0)
				return;
			using (Brush brush = new SolidBrush(Color.FromArgb(alpha, this.BackColor)))
			{
				g.FillRectangle(brush, rect);
			}
		}

		/// <summary>
		/// Near and Far change places in a right-to-left bar.
		/// </summary>
		private Alignment GetAlignment(Alignment alignment)
		{
			if (this.RightToLeft == RightToLeft.Yes)
			{
				if (alignment == Alignment.Near)
					return Alignment.Far;
				if (alignment == Alignment.Far)
					return Alignment.Near;
			}
			return alignment;
		}

		/// <summary>
		/// The back color is written to a layout when it is not the Window color the control starts
		/// with.
		/// </summary>
		private bool ShouldSerializeBackColor()
		{
			return this.BackColor != SystemColors.Window;
		}

		/// <summary>
		/// Drops the theme renderer, so the next themed drawing reads the theme colors again.
		/// </summary>
		private void EmptyCache()
		{
			if (this.themeBuilder != null)
			{
				this.themeBuilder.DisposeResources();
				this.themeBuilder = null;
			}
		}
	}
}
