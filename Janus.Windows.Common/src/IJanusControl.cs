using System;
using System.Collections;
using System.IO;
using System.Windows.Forms;
using System.Xml;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Defines the supported features for a component.
	/// </summary>
	public enum ControlSupportedFeature
	{
        /// <summary>
        /// Unbound mode
        /// </summary>
        UnboundMode,
        /// <summary>
        /// Unbound data persistence
        /// </summary>
		UnboundDataPersistence,
        /// <summary>
        /// Layouts
        /// </summary>
		Layouts,
        /// <summary>
        /// IFieldOwner
        /// </summary>
		FieldOwner,
        /// <summary>
        /// Format styles
        /// </summary>
		FormatStyles,
        /// <summary>
        /// Layout persistence
        /// </summary>
		LayoutPersistence,
        /// <summary>
        /// ImageList
        /// </summary>
		ImageList,
        /// <summary>
        /// WatermarkImage
        /// </summary>
		WatermarkImage,
        /// <summary>
        /// DataBind
        /// </summary>
		DataBind,
        /// <summary>
        /// LargeImageList
        /// </summary>
		LargeImageList,
        /// <summary>
        /// PredefinedStyles
        /// </summary>
        PredefinedStyles,
        // The features TimeLine (009) answers for in its IJanusControl.Supports.
        DropDownCalendars,
        Exports,
        LayoutsVisualEditor,
        RootFieldOwnerVisualEditor,
        Styles,
        Tooltips,
        AlphaBlending,
        Icons,
        // The features ButtonBar (004) answers for in its IJanusControl.Supports.
        Grouping,
        ControlScrolling,
        HorizontalScroll,
        VerticalScroll,
        NativeXmlLayouts,
        // The features Schedule (001) answers for in its IJanusControl.Supports.
        NativeFormatting, NativeLayoutPersistence, NativeItemsPersistence, ColumnAutoResize, SortOnGroups, GridEXVisualStyle, RowSelectorAsComboBox, RowSelectorAsCheckBox
    }

	/// <summary>
	/// Represents a Janus control.
	/// </summary>
	public interface IJanusControl
	{
		/// <summary>
		/// Gets the version.
		/// </summary>
		/// <returns>The version.</returns>
		string GetVersionString();

		/// <summary>
		/// Determines whether the specified feature is supported.
		/// </summary>
		/// <param name="feature">The feature.</param>
		/// <returns>true, if the specified feature is supported, false otherwise;</returns>
		bool Supports(ControlSupportedFeature feature);

		/// <summary>
		/// Gets the number of field owners.
		/// </summary>
		int FieldOwnersCount { get; }

		/// <summary>
		/// Gets the field owner at the given index.
		/// </summary>
		/// <param name="index">The index.</param>
		IJanusFieldOwner GetFieldOwner(int index);
        /// <summary>
        /// Loads the layout.
        /// </summary>
        /// <param name="stream">The stream.</param>
		void LoadLayout(Stream stream);

		/// <summary>
		/// Saves the current layout.
		/// </summary>
		/// <param name="stream">The stream.</param>
		void SaveLayout(Stream stream);

		/// <summary>
		/// Saves the items.
		/// </summary>
		/// <param name="stream">The stream.</param>
		void SaveItems(Stream stream);
        /// <summary>
        /// Loads the items.
        /// </summary>
        /// <param name="stream">The stream.</param>
		void LoadItems(Stream stream);
        /// <summary>
        /// Loads the items.
        /// </summary>
        /// <param name="stream">The stream.</param>
        /// <param name="overWriteFields">if set to <c>true</c> [over write fields].</param>
		void LoadItems(Stream stream, bool overWriteFields);

		/// <summary>
		/// Gets the saved layouts.
		/// </summary>
		IList Layouts { get; }

		/// <summary>
		/// Gets the current layout.
		/// </summary>
		IJanusLayout GetLayout();
        /// <summary>
        /// Loads the janus layout.
        /// </summary>
        /// <param name="layout">The layout.</param>
		void LoadJanusLayout(IJanusLayout layout);

		/// <summary>
		/// Gets the format styles.
		/// </summary>
		IList FormatStyles { get; }

		/// <summary>
		/// Gets the control.
		/// </summary>
		Control Control { get; }

		/// <summary>
		/// Gets the ImageList.
		/// </summary>
		ImageList ImageList { get; }

		/// <summary>
		/// Gets the LargeImageList.
		/// </summary>
		ImageList LargeImageList { get; }

		/// <summary>
		/// Gets the WatermarkImage.
		/// </summary>
		IJanusWatermarkImage WatermarkImage { get; }

		/// <summary>
		/// Gets the name of the data member for the DataSource, if any.
		/// </summary>
		string DataMember { get; }

		/// <summary>
		/// Gets the data source to bind the control.
		/// </summary>
		object DataSource { get; }

		/// <summary>
		/// Creates the object.
		/// </summary>
		/// <param name="type">The type.</param>
		object CreateObject(Type type);

		/// <summary>
		/// Creates the layout from stream.
		/// </summary>
		/// <param name="stream">The stream.</param>
		/// <returns>The Janus layout.</returns>
        IJanusLayout CreateLayoutFromStream(Stream stream);
        /// <summary>
        /// Creates the layout from XML string.
        /// </summary>
        /// <param name="xmlString">The XML string.</param>
		IJanusLayout CreateLayoutFromXMLString(string xmlString);
        /// <summary>
        /// Creates the layout from XML reader.
        /// </summary>
        /// <param name="xmlReader">The XML reader.</param>
        IJanusLayout CreateLayoutFromXMLReader(XmlReader xmlReader);

		/// <summary>
		/// Gets the PredefinedFormatStyles type.
		/// </summary>
		/// <value>The FormatStyles.</value>
		Type PredefinedFormatStyles { get; }

		/// <summary>
		/// Determines whether this instance can have root field owner.
		/// </summary>
		bool CanHaveRootFieldOwner { get; }

		/// <summary>
		/// Gets or sets the root field owner.
		/// </summary>
		/// <value>The root field owner.</value>
		IJanusFieldOwner RootFieldOwner { get; set; }
	}
}
