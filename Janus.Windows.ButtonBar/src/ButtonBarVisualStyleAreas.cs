/*
 * Holds the VisualStyle of four areas of a bar, each starting at Default. Every property setter
 * stores its value and then asks the owning bar to refresh its layout. Serialize writes only the
 * areas that differ from Default. Deserialize sets any area it does not find back to Default, so a
 * save followed by a load restores all four areas. Deserialize assigns the fields directly, and so
 * it triggers no refresh.
 */
using System.ComponentModel;
using Janus.Windows.Common.Layouts;

namespace Janus.Windows.ButtonBar
{
	/// <summary>
	/// The visual style of each area of a ButtonBar; an area left at Default takes the bar's
	/// VisualStyle.
	/// </summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class ButtonBarVisualStyleAreas : IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// May be null, in which case setters only store the value.
		/// </summary>
		private readonly ButtonBar buttonBar;
		private VisualStyle backgroundStyle = VisualStyle.Default;
		private VisualStyle controlBorderStyle = VisualStyle.Default;
		private VisualStyle groupsStyle = VisualStyle.Default;
		private VisualStyle itemsStyle = VisualStyle.Default;

		internal ButtonBarVisualStyleAreas(ButtonBar buttonBar)
		{
			this.buttonBar = buttonBar;
		}

		[DefaultValue(VisualStyle.Default)]
		public VisualStyle BackgroundStyle
		{
			get { return backgroundStyle; }
			// The refresh runs even when the new value equals the old one.
			set { backgroundStyle = value; Changed(); }
		}

		[DefaultValue(VisualStyle.Default)]
		public VisualStyle ControlBorderStyle
		{
			get { return controlBorderStyle; }
			set { controlBorderStyle = value; Changed(); }
		}

		[DefaultValue(VisualStyle.Default)]
		public VisualStyle GroupsStyle
		{
			get { return groupsStyle; }
			set { groupsStyle = value; Changed(); }
		}

		[DefaultValue(VisualStyle.Default)]
		public VisualStyle ItemsStyle
		{
			get { return itemsStyle; }
			set { itemsStyle = value; Changed(); }
		}

		/// <summary>
		/// Whether an area has a style of its own, so the areas are worth writing to a layout.
		/// </summary>
		internal bool HasOwnStyles()
		{
			// True as soon as any one of the four areas is not Default.
			return backgroundStyle != VisualStyle.Default || controlBorderStyle != VisualStyle.Default
				|| groupsStyle != VisualStyle.Default || itemsStyle != VisualStyle.Default;
		}

		private void Changed()
		{
			if (buttonBar != null)
				buttonBar.RefreshLayout(false);
		}

		string IJanusXmlLayoutsSupport.Identifier
		{
			get { return null; }
		}

		bool IJanusXmlLayoutsSupport.IsCollection
		{
			get { return false; }
		}

		void IJanusXmlLayoutsSupport.Serialize(JanusLayoutWriter writer)
		{
			// An area left out of the layout means Default, which the reader supplies on load.
			if (backgroundStyle != VisualStyle.Default)
				writer.AddValue("BackgroundStyle", backgroundStyle);
			if (controlBorderStyle != VisualStyle.Default)
				writer.AddValue("ControlBorderStyle", controlBorderStyle);
			if (groupsStyle != VisualStyle.Default)
				writer.AddValue("GroupsStyle", groupsStyle);
			if (itemsStyle != VisualStyle.Default)
				writer.AddValue("ItemsStyle", itemsStyle);
		}

		void IJanusXmlLayoutsSupport.Deserialize(JanusLayoutReader reader)
		{
			// Each area is read on its own with Default as fallback; because the fields are
			// assigned directly, no RefreshLayout call follows a load.
			backgroundStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, "BackgroundStyle", typeof(VisualStyle), VisualStyle.Default);
			controlBorderStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, "ControlBorderStyle", typeof(VisualStyle), VisualStyle.Default);
			groupsStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, "GroupsStyle", typeof(VisualStyle), VisualStyle.Default);
			itemsStyle = (VisualStyle)JanusLayoutReader.GetPropertyValue(reader, "ItemsStyle", typeof(VisualStyle), VisualStyle.Default);
		}
	}
}
