using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using System.Reflection;
using System.Resources;
using Janus.Windows.ButtonBar.Internal;
using Janus.Windows.Common;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
    /// <summary>
    /// Represents a button bar control.
    /// </summary>
    public partial class ButtonBar : Control, IButtonBarOwner, ISupportInitialize, IJanusXmlLayoutsSupport, IJanusControl
    {
        #region Private members

        /// <summary>
        /// Each key is a distinct object, so handlers stored under one key never mix with
        /// another's. Only reference identity matters.
        /// </summary>
        private static readonly object EventItemClick = new object();
        private static readonly object EventGroupExpanding = new object();
        private static readonly object EventGroupCollapsing = new object();
        private static readonly object EventGroupsCountChanged = new object();
        private static readonly object GetToolTipText = new object();
        private static readonly object EventDrawButtonBarArea = new object();
        private static readonly object EventDrawButtonBarItem = new object();
        private static readonly object EventSelectedGroupChanging = new object();
        private static readonly object EventSelectedGroupChanged = new object();
        private static readonly object EventMeasureButtonBarItem = new object();
        private static readonly object EventGroupClick = new object();
        private static readonly object EventGroupExpanded = new object();
        private static readonly object EventGroupCollapsed = new object();
        #endregion

        /// <summary>
        /// Draws one item: the background for its state, then the image, then the text (only when
        /// drawText is true). Image and text rectangles are laid out inside rectItem, which has the
        /// selection highlight drawn over it.
        /// </summary>
        private void DrawItem(Graphics graphics, ButtonBarItem item, Rectangle rectItem, ButtonBarFormatStyle style, bool drawText)
        {
            Rectangle txtRect = System.Drawing.Rectangle.Empty;
            Rectangle imageRect;
            StringFormat TxtFormat = new StringFormat();
            // In horizontal layout an item is clipped at the work area's right edge so it never
            // paints past it.
            if (orientation == ButtonBarOrientation.Horizontal && rectItem.Right > workArea.Right)
                rectItem.Width = workArea.Right - rectItem.X;
            txtRect = rectItem;
            imageRect = rectItem;
            // Text keeps a 2px inset from the item's left edge in every alignment.
            txtRect.X += 2;
            txtRect.Width -= 2;
            int imageWidth, imageHeight;
            Image image = GetItemImage(item);
            bool drawSelected = false;
            GroupAppearance appearance = GroupAppearance.Flat;
            bool drawSelected1 = false, drawHot = false;
            bool themed = this.IsThemed(ThemedArea.Items);
            bool imageEnabled = item.Enabled && Enabled && activeGroup.Enabled;

            Size imageSize = GetItemImageSize(item);
            imageHeight = imageSize.Height;
            imageWidth = imageSize.Width;
            VisualStyle visualStyle = GetVisualStyle(ThemedArea.Items);

            if (item.ImageAlignment == Alignment.Near)
            {
                // A near image sits 5px in from the left and 2px down. With near text, the text
                // starts 4px after the image and loses the image width plus 9px. Example: rectItem
                // X=10, Width=100 and a 16px image give imageRect X=15, Right=31, then txtRect
                // X=35, Width=98-25=73.
                imageRect = new Rectangle(rectItem.Left + 5, rectItem.Top + 2,
                    imageWidth, imageHeight);

                if (item.TextAlignment == Alignment.Near)
                {
                    txtRect.X = imageRect.Right + 4;
                    txtRect.Width -= imageRect.Width + 9;
                }

            }
            else if (item.ImageAlignment == Alignment.Far)
            {
                imageRect = new Rectangle(rectItem.Right - imageWidth - 5, rectItem.Top + 2,
                    imageWidth, imageHeight);
                if (item.TextAlignment == Alignment.Far)
                    txtRect.Width -= imageRect.Width + 9;
            }
            else
            {
                // A centred image gets half the spare width on each side. Example: width 100 and a
                // 32px image gives left + 34.
                int imageLeft = rectItem.Left + (rectItem.Width - imageWidth) / 2;
                imageRect = new Rectangle(imageLeft, rectItem.Top + 2, imageWidth, imageHeight);
            }

            // With CenterImage only the image area is highlighted. It grows 2px on every side and
            // 2px more in height, so a 16x16 image gives a 20x22 highlight.
            if (selectionArea == SelectionArea.CenterImage)
            {
                rectItem = imageRect;
                rectItem.Inflate(2, 2);
                rectItem.Height += 2;
            }

            ButtonBarFormatStyle itemStyle = style;

            if (item.state == ItemState.Selected)
            {
                itemStyle = style.Merge(selectedItemFormatStyle);
                drawSelected = true; drawSelected1 = true;
            }
            else if (item.state == ItemState.Focus)
            {
                itemStyle = style.Merge(hoverItemFormatStyle);
                drawHot = true;
            }
            else if (item.state == ItemState.SelectedFocus)
            {
                // Selected and hover styles are layered in that order, so hover wins where both
                // set a value. The intermediate is released only when Merge returned a different
                // object, so the style still in use is never released.
                ButtonBarFormatStyle auxStyle = style.Merge(this.selectedItemFormatStyle);
                itemStyle = auxStyle.Merge(this.hoverItemFormatStyle);
                if (auxStyle != itemStyle)
                    auxStyle.DisposeResources();
                drawHot = true; drawSelected = true; drawSelected1 = true;
            }

            // Flat items take the pop-up look only while hot or selected, and stay flat otherwise.
            if (drawHot || drawSelected)
            {
                if (this.itemAppearance == ItemAppearance.Flat)
                    appearance = GroupAppearance.PopUp;
            }
            if (!themed)
            {
                // The background colour falls back in order: item style, groups background style,
                // then the control's BackColor. SelectedColor is Highlight only when the item
                // style gives its own colour.
                if (itemStyle.BackColor.IsEmpty)
                {
                    this.gradientBrush.BackColor = GroupsBackgroundFormatStyle.BackColor;
                    this.gradientBrush.SelectedColor = FlatBorderColor;
                }
                else
                {
                    this.gradientBrush.BackColor = itemStyle.BackColor;
                    this.gradientBrush.SelectedColor = SystemColors.Highlight;
                }
                if (this.gradientBrush.BackColor.IsEmpty)
                {
                    this.gradientBrush.BackColor = this.BackColor;
                    this.gradientBrush.SelectedColor = FlatBorderColor;
                }

                gradientBrush.Draw(graphics, rectItem, drawHot, drawSelected1,
                    appearance, itemStyle);
            }
            else if (visualStyle == Janus.Windows.ButtonBar.VisualStyle.Office2003)
            {
                // In Office2003 style only hot or selected items get a background. Plain items
                // show whatever is already painted beneath.
                if (drawHot || drawSelected)
                {
                    // The brush is built once, on first use, from the first four small images and
                    // reused afterwards, so internalImageList must hold at least four images by then.
                    if (this.scrollHelper == null)
                    {
                        this.scrollHelper = new ThemePainter(this.internalImageList.Images[0],
                            this.internalImageList.Images[1],
                            this.internalImageList.Images[2],
                            this.internalImageList.Images[3]);
                    }
                    this.scrollHelper.DrawHighlight(graphics, rectItem, drawHot, drawSelected);
                }
            }
            else
            {
                gradientBrush.Draw(graphics, rectItem, drawHot, drawSelected1,
                    imageEnabled, this.blendColor);
            }

            // A selected item's image moves 1px down and right for a pressed look. The text moves
            // too only when the whole item is the selection area.
            if (drawSelected)
            {
                if (this.ItemAppearance == ItemAppearance.Flat || themed)
                {
                    imageRect.Offset(1, 1);
                    if (selectionArea == Janus.Windows.ButtonBar.SelectionArea.FullItem)
                        txtRect.Offset(1, 1);
                }
            }
            // Hot items shift another 1px, so a selected hot item's image ends up 2px from its
            // resting place.
            if (imageEnabled && drawHot)
            {
                imageRect.Offset(1, 1);
                PaintHelper.DrawImage(graphics, item.Icon, image, imageRect);
            }
            else if (this.largeImageList != null)
            {
                int imageIndex = this.GetItemImageIndex(item);
                PaintHelper.DrawImage(graphics, item.Icon, image, imageIndex,
                    this.largeImageList, imageEnabled, imageRect,
                    style.BackColor);
            }
            else
            {
                PaintHelper.DrawImage(graphics, item.Icon, image, -1,
                    null, imageEnabled, imageRect,
                    style.BackColor);
            }
            if (item.TextAlignment == Alignment.Near)
                TxtFormat.Alignment = StringAlignment.Near;
            else if (item.TextAlignment == Alignment.Far)
                TxtFormat.Alignment = StringAlignment.Far;
            else
                TxtFormat.Alignment = StringAlignment.Center;

            TxtFormat.LineAlignment = StringAlignment.Center;
            
            Font f = itemStyle.GetFont(Font);
            // Text stays on one line and ends in an ellipsis when it doesn't fit the rectangle.
            TxtFormat.FormatFlags = StringFormatFlags.NoWrap;
            TxtFormat.Trimming = StringTrimming.EllipsisCharacter;
            if (drawText)
            {
                if (imageEnabled)
                {
                    // A style with no fore brush draws no text at all.
                    if (itemStyle.ForeBrush != null)
                        graphics.DrawString(item.Text, f, itemStyle.ForeBrush,
                            txtRect, TxtFormat);
                }
                else
                {
                    // Disabled text moves 1px, matching the offset look of drawn disabled text.
                    txtRect.Offset(1, 1);

                    bool drawIcon = false;
                    if (itemAppearance == ItemAppearance.Flat ||
                        visualStyle == Janus.Windows.ButtonBar.VisualStyle.Office2003)
                        drawIcon = true;
                    this.DrawString(graphics, style.BackColor, item.Text, f,
                        TxtFormat, txtRect, drawIcon, style.ForeColorAlphaMode);

                }
            }
            // A new StringFormat is made on every call, so it is disposed here to avoid leaking
            // one per item per paint.
            TxtFormat.Dispose();
            TxtFormat = null;
        }
        /// <summary>
        /// Specifies the color that will blend with <see cref="ButtonBarFormatStyle.BackColor"/> 
        /// and <see cref="ButtonBarFormatStyle.BackColorGradient"/> properties 
        /// of the <see cref="ButtonBarFormatStyle"/> object that along with
        /// <see cref="ButtonBarFormatStyle.Blend"/> and 
        /// <see cref="ButtonBarFormatStyle.BlendGradient"/> will determine the colors 
        /// used to paint the object.
        /// </summary>
        [Description("The color that blends with the BackColor and BackColorGradient properties of the ButtonBarFormatStyle when its Blend or BlendGradient properties are not zero.")]
        public Color BlendColor
        {
            get { return this.blendColor; }
            set
            {
                // Repaints only on a real change, so setting the same colour again costs nothing.
                if (!this.blendColor.Equals(value))
                {
                    this.blendColor = value;
                    this.Invalidate();
                }
            }
        }
        /// <summary>
        /// Resets <see cref="BlendColor"/> value.
        /// </summary>
        public void ResetBlendColor()
        {
            this.BlendColor = SystemColors.Window;
        }
        /// <summary>
        /// Gets whether <see cref="BlendColor"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeBlendColor()
        {
            // Must compare against the same colour ResetBlendColor sets, or the designer would
            // serialize the default.
            return !this.blendColor.Equals(SystemColors.Window);
        }

        ButtonBar IButtonBarOwner.ButtonBar
        {
            get { return this; }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the groups' header in 
        /// the ButtonBar control.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the groups' header in the ButtonBar control."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle GroupsFormatStyle
        {
            get { return groupsFormatStyle; }
        }
        /// <summary>
        /// Gets whether <see cref="GroupsFormatStyle"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeGroupsFormatStyle()
        {
            return this.groupsFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="GroupsFormatStyle"/> value.
        /// </summary>
        public void ResetGroupsFormatStyle()
        {
            // Resets only when something differs from the default. Header styles change item
            // bounds, so the layout is recalculated, not just repainted.
            if (this.groupsFormatStyle.ShouldSerialize())
            {
                this.groupsFormatStyle.Reset();
                RefreshLayout(false);
            }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the groups' background in 
        /// the ButtonBar control.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the groups' background in the ButtonBar control."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle GroupsBackgroundFormatStyle
        {
            get { return this.groupsBackgroundFormatStyle; }
        }
        /// <summary>
        /// Gets whether <see cref="GroupsBackgroundFormatStyle"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeGroupsBackgroundFormatStyle()
        {
            return this.groupsBackgroundFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="GroupsBackgroundFormatStyle"/> value.
        /// </summary>
        public void ResetGroupsBackgroundFormatStyle()
        {
            if (this.groupsBackgroundFormatStyle.ShouldSerialize())
            {
                this.groupsBackgroundFormatStyle.Reset();
                Invalidate();
            }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the items in 
        /// the ButtonBar control.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the items in the ButtonBar control."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle ItemsFormatStyle
        {
            get { return itemsFormatStyle; }
        }
        /// <summary>
        /// Gets whether <see cref="ItemsFormatStyle"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeItemsFormatStyle()
        {
            return this.itemsFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="ItemsFormatStyle"/> value.
        /// </summary>
        public void ResetItemsFormatStyle()
        {
            if (this.itemsFormatStyle.ShouldSerialize())
            {
                this.itemsFormatStyle.Reset();
                // Item styles affect every item, so items are refreshed rather than the control
                // only being invalidated.
                RefreshLayout(false);
            }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the selected 
        /// item in the ButtonBar.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the selected item in the ButtonBar."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle SelectedItemFormatStyle
        {
            get { return selectedItemFormatStyle; }
        }
        /// <summary>
        /// Determines whether the SelectedItemFormatStyle should be serialized. 
        /// </summary>
        public bool ShouldSerializeSelectedItemFormatStyle()
        {
            return this.selectedItemFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="SelectedItemFormatStyle"/> value.
        /// </summary>
        public void ResetSelectedItemFormatStyle()
        {
            if (this.selectedItemFormatStyle.ShouldSerialize())
            {
                this.selectedItemFormatStyle.Reset();
                Invalidate();
            }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the items in 
        /// the ButtonBar control when the mouse is over them.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the items in the ButtonBar control when the mouse is over them."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle HoverItemFormatStyle
        {
            get { return hoverItemFormatStyle; }
        }
        /// <summary>
        /// Gets whether <see cref="HoverItemFormatStyle"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeHoverItemFormatStyle()
        {
            return this.hoverItemFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="HoverItemFormatStyle"/> value.
        /// </summary>
        public void ResetHoverItemFormatStyle()
        {
            if (this.hoverItemFormatStyle.ShouldSerialize())
            {
                this.hoverItemFormatStyle.Reset();
                RefreshLayout(false);
            }
        }
        /// <summary>
        /// The ButtonBarFormatStyle object used to draw the groups' header in 
        /// the ButtonBar control when the mouse is over them.
        /// </summary>
        [Description("The ButtonBarFormatStyle object used to draw the groups' header in the ButtonBar control when the mouse is over them."), TypeConverter(typeof(ExpandableObjectConverter)), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public ButtonBarFormatStyle HoverGroupFormatStyle
        {
            get { return hoverGroupFormatStyle; }
        }
        /// <summary>
        /// Gets whether <see cref="HoverGroupFormatStyle"/> should be serialized.
        /// </summary>
        public bool ShouldSerializeHoverGroupFormatStyle()
        {
            return this.hoverGroupFormatStyle.ShouldSerialize();
        }
        /// <summary>
        /// Resets <see cref="HoverGroupFormatStyle"/> value.
        /// </summary>
        public void ResetHoverGroupFormatStyle()
        {
            if (this.hoverGroupFormatStyle.ShouldSerialize())
            {
                this.hoverGroupFormatStyle.Reset();
                Invalidate(true);
            }
        }
        private ButtonBarFormatStyle CreateDefaultFormatStyle()
        {
            ButtonBarFormatStyle style = new ButtonBarFormatStyle();
            // New styles take the effective alphaTransparency modes, with Empty already resolved to AlphaMode.
            style.SetAlpha(this.alphaTransparency, this.GetBackColorAlphaMode(), this.GetForeColorAlphaMode());
            style.BackColor = this.BackColor;
            style.ForeColor = this.ForeColor;
            return style;
        }
        /// <summary>
        /// Specifies the level of alphaTransparency (transparency) used to draw the objects 
        /// in the ButtonBar control.
        /// </summary>
        /// <remarks>
        /// Negative values corresponds to a setting that modifies the alphaTransparency 
        /// based on the background Alpha value. Positive values corresponds to 
        /// a fixed-value setting.
        /// </remarks>
        [DefaultValue(-1), Description("Specifies the level of alphaTransparency (transparency) used to draw the objects in the ButtonBar control.")]
        public int Alpha
        {
            get { return alphaTransparency; }
            set
            {
                // Accepted range is -1 to 255. -1 is the background-based setting, and 0 to 255 is
                // a fixed alphaTransparency.
                if (value < -1 || value > 255)
                    throw new ArgumentOutOfRangeException();
                if (value != this.alphaTransparency)
                {
                    alphaTransparency = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Specifies the level of alphaTransparency to use in the ButtonBar control.
        /// </summary>
        [Description("Specifies the level of alphaTransparency to use in the ButtonBar control."), DefaultValue(AlphaMode.Opaque)]
        public AlphaMode AlphaMode
        {
            get { return alphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();
                // AlphaMode is the fallback used when BackColorAlphaMode or ForeColorAlphaMode is
                // Empty, so it can never be Empty itself.
                if (value == AlphaMode.Empty)
                    throw new ArgumentException();
                if (this.alphaMode != value)
                {
                    alphaMode = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Specifies the level of alphaTransparency (transparency) to use in the background.
        /// </summary>
        /// <remarks>
        /// If this propery is Empty, the alphaTransparency specified in <see cref="AlphaMode"/> is used.
        /// </remarks>
        [Description("Specifies the level of alphaTransparency (transparency) to use in the background."), DefaultValue(AlphaMode.Empty)]
        public AlphaMode BackColorAlphaMode
        {
            get { return backgroundAlphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();
                if (value != this.backgroundAlphaMode)
                {
                    backgroundAlphaMode = value;
                    Invalidate();
                }
            }
        }
        private void OnFormatStyleChanged(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// Specifyies the level of alphaTransparency (transparency) to use in the foreground.
        /// </summary>
        /// <remarks>
        /// If thi property is Empty, the alphaTransparency specified in <see cref="AlphaMode"/> is used.
        /// </remarks>
        [Description("Specifyies the level of alphaTransparency (transparency) to use in the foreground."), DefaultValue(AlphaMode.Empty)]
        public AlphaMode ForeColorAlphaMode
        {
            get { return fontAlphaMode; }
            set
            {
                if (!Enum.IsDefined(typeof(AlphaMode), value))
                    throw new InvalidEnumArgumentException();
                if (this.fontAlphaMode != value)
                {
                    fontAlphaMode = value;
                    Invalidate();
                }
            }
        }
        /// <summary>
        /// Empty means "inherit", and resolves to AlphaMode.
        /// </summary>
        private AlphaMode GetBackColorAlphaMode()
        {
            if (this.backgroundAlphaMode != AlphaMode.Empty)
                return this.backgroundAlphaMode;
            return this.alphaMode;
        }
        private AlphaMode GetForeColorAlphaMode()
        {
            if (this.fontAlphaMode != AlphaMode.Empty)
                return this.fontAlphaMode;
            return this.alphaMode;
        }
    }
}
