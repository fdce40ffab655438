using System;
using System.Windows.Forms;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ExplorerBar
{
    /// <summary>
    /// Represents the VisualStyle that is to be applied to certain area of an <see cref="ExplorerBar"/> control.
    /// </summary>
    /// <remarks>
    /// <para>If a visual style attribute has not been set for a given control area, it based its value in the <see cref="ExplorerBar.VisualStyle"/> property of the
    /// bar.</para>
    /// <para>In order to control the visual styles of an <see cref="ExplorerBar"/> at layout level, an instance of this class is available
    /// in the <see cref="ExplorerBarLayout.ExplorerBarVisualStyleAreas">ExplorerBarLayout.ExplorerBarVisualStyleAreas</see> property. The
    /// <see cref="ExplorerBarLayout.ExplorerBarVisualStyleAreas">ExplorerBarLayout.ExplorerBarVisualStyleAreas</see>
    /// properties of each layout are serializable in XML, so they can be saved to files or a byte array using
    /// the <see cref="ExplorerBar.SaveLayoutTree(System.String)">SaveLayoutTree</see> methods and restored using the <see cref="ExplorerBar.LoadLayoutTree(System.String)">LoadLayoutTree</see>
    /// methods.</para>
    /// </remarks>
    [System.ComponentModel.TypeConverter(typeof(System.ComponentModel.ExpandableObjectConverter))]
    [System.ComponentModel.Localizable(true)]
    public class ExplorerBarVisualStyleAreas : IJanusXmlLayoutsSupport
    {
        #region IJanusXmlLayoutsSupport Members

        string IJanusXmlLayoutsSupport.Identifier
        {
            get { return "ExplorerBarVisualStyleAreas"; }
        }

        bool IJanusXmlLayoutsSupport.IsCollection
        {
            get { return false; }
        }

        void IJanusXmlLayoutsSupport.Deserialize(Janus.Windows.Common.Layouts.JanusLayoutReader info)
        {
            // Missing entries fall back to VisualStyle.Default. Serialize skips Default values, so
            // an area left at Default round-trips.
            this._background = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "BackgroundStyle", typeof(VisualStyle), VisualStyle.Default);
            this._border = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "BorderStyle", typeof(VisualStyle), VisualStyle.Default);
            this._itemHover = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "ItemHoverStyle", typeof(VisualStyle), VisualStyle.Default);
            this._selectedItem = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "ItemSelectedStyle", typeof(VisualStyle), VisualStyle.Default);
            // The group header and items areas keep the keys saved layouts hold them under.
            this._groupHeader = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "SelectedItemStyle", typeof(VisualStyle), VisualStyle.Default);
            this._items = (VisualStyle)JanusLayoutReader.GetPropertyValue(info, "HoverItemStyle", typeof(VisualStyle), VisualStyle.Default);
        }

        void IJanusXmlLayoutsSupport.Serialize(Janus.Windows.Common.Layouts.JanusLayoutWriter info)
        {
            if (this._background != VisualStyle.Default)
                info.AddValue("BackgroundStyle", this._background);
            if (this._border != VisualStyle.Default)
                info.AddValue("BorderStyle", this._border);
            if (this._itemHover != VisualStyle.Default)
                info.AddValue("ItemHoverStyle", this._itemHover);
            if (this._selectedItem != VisualStyle.Default)
                info.AddValue("ItemSelectedStyle", this._selectedItem);
            if (this._groupHeader != VisualStyle.Default)
                info.AddValue("SelectedItemStyle", this._groupHeader);
            if (this._items != VisualStyle.Default)
                info.AddValue("HoverItemStyle", this._items);
        }

        #endregion
        #region Internal Methods

        /// <summary>
        /// True if any area written to the layout is set away from Default.
        /// </summary>
        internal bool IsStyled()
        {
            if (this._background != VisualStyle.Default || this._border != VisualStyle.Default || this._itemHover != VisualStyle.Default || this._selectedItem != VisualStyle.Default || this._groupHeader != VisualStyle.Default || this._items != VisualStyle.Default) 
                return true;
            
            return false;
        }

        #endregion

        #region Construction

        internal ExplorerBarVisualStyleAreas(ExplorerBar explorerBar)
        {
            this._explorerBar = explorerBar;
        }

        #endregion

        #region Data members

        private ExplorerBar _explorerBar = null;

        private VisualStyle _background = VisualStyle.Default;
        private VisualStyle _border = VisualStyle.Default;
        private VisualStyle _itemHover = VisualStyle.Default;
        private VisualStyle _selectedItem = VisualStyle.Default;
        private VisualStyle _groupHeader = VisualStyle.Default;
        private VisualStyle _items = VisualStyle.Default;

        #endregion

        /// <summary>
        /// Specifies how the background of the <see cref="ExplorerBar"/> is observed.
        /// </summary>
        /// <remarks><p>If this property is not set, it will use the same value as the <see cref="ExplorerBar.VisualStyle"/> property.</p></remarks>
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        [System.ComponentModel.Description("Specifies the style for the background of the ExplorerBar control.")]
        public VisualStyle BackgroundStyle
        {
            get
            {
                return this._background;
            }
            set
            {
                if (this._background != value)
                {
                    this._background = value;
                    this.Refresh(ExplorerArea.Background);
                }
            }
        }

        /// <summary>
        /// Specifies how the border of the <see cref="ExplorerBar"/> is observed.
        /// </summary>
        /// <remarks><p>If this property is not set, it will use the same value as the <see cref="ExplorerBar.VisualStyle"/> property.</p></remarks>
        [System.ComponentModel.Description("Specifies the style for the border of the ExplorerBar control.")]
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        public VisualStyle BorderStyle
        {
            get
            {
                return this._border;
            }
            set
            {
                if (this._border != value)
                {
                    this._border = value;
                    this.Refresh(ExplorerArea.Border);
                }
            }
        }

        /// <summary>
        /// Specifies how an <see cref="Item"/> in the <see cref="ExplorerBar"/> is observed when the mouse is over that item.
        /// </summary>
        /// <remarks><p>If this property is not set, it will use the same value as the <see cref="ExplorerBar.VisualStyle"/> property.</p></remarks>
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        [System.ComponentModel.Description("Specifies the style for the items in the ExplorerBar control when the mouse is over them.")]
        public VisualStyle HoverItemStyle
        {
            get
            {
                return this._itemHover;
            }
            set
            {
                if (this._itemHover != value)
                {
                    this._itemHover = value;
                    this.Refresh(ExplorerArea.HoverItem);
                }
            }
        }

        /// <summary>
        /// Specifies how the selected visible <see cref="Item"/> in the <see cref="ExplorerBar"/> is observed. 
        /// </summary>
        [System.ComponentModel.Description("Specifies the style for the selected item in the ExplorerBar control.")]
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        public VisualStyle SelectedItemStyle
        {
            get
            {
                return this._selectedItem;
            }
            set
            {
                if (this._selectedItem != value)
                {
                    this._selectedItem = value;
                    this.Refresh(ExplorerArea.SelectedItem);
                }
            }
        }

        /// <summary>
        /// Specifies how a <see cref="ExplorerBarGroup"/> in the <see cref="ExplorerBarGroups"/> collection is observed.
        /// </summary>
        /// <remarks><p>If this property is not set, it will use the same value as the <see cref="ExplorerBar.VisualStyle"/> property.</p></remarks>
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        [System.ComponentModel.Description("Specifies the style for the group headers in the ExplorerBar control.")]
        public VisualStyle GroupHeaderStyle
        {
            get
            {
                return this._groupHeader;
            }
            set
            {
                if (this._groupHeader != value)
                {
                    this._groupHeader = value;
                    this.Refresh(ExplorerArea.GroupHeader);
                }
            }
        }

        /// <summary>
        /// Specifies how the <see cref="Item"/> s in the <see cref="ExplorerBar"/> is observed. 
        /// </summary>
        /// <remarks><p>If this property is not set, it will use the same value as the <see cref="ExplorerBar.VisualStyle"/> property.</p></remarks>
        [System.ComponentModel.Description("Specifies the style for the items in the ExplorerBar control.")]
        [System.ComponentModel.DefaultValue(VisualStyle.Default)]
        public VisualStyle ItemsStyle
        {
            get
            {
                return this._items;
            }
            set
            {
                if (this._items != value)
                {
                    this._items = value;
                    this.Refresh(ExplorerArea.Items);
                }
            }
        }

        internal void Refresh(ExplorerArea area)
        {
            // A null bar, as when no bar was passed in, makes style changes update only the stored
            // value.
            if (this._explorerBar != null)
                this._explorerBar.ApplyVisualStyle(area);
        }
    }
}
