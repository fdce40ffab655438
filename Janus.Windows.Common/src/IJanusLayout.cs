using Janus.Windows.Common.Layouts;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents a layout.
	/// </summary>
	public interface IJanusLayout : IJanusXmlLayoutsSupport
	{
		/// <summary>
		/// Gets the owner.
		/// </summary>
		IJanusControl Owner { get; }
        
		/// <summary>
		/// Gets or sets the key.
		/// </summary>
		string Key { get; set;}
        
		/// <summary>
		/// Gets or sets the tag.
		/// </summary>
		object Tag { get; set;}
        
		/// <summary>
		/// Gets or sets the layout string.
		/// </summary>
		string LayoutString { get; set;}

		/// <summary>
		/// Gets or sets a value indicating whether this instance is current layout.
		/// </summary>
        /// <value>
		/// 	<c>true</c> if this instance is current layout; otherwise, <c>false</c>.
		/// </value>
		bool IsCurrentLayout { get; set;}
        
		/// <summary>
		/// Updates current layout.
		/// </summary>
		void Update();
		/// <summary>
		/// Saves the specified stream.
		/// </summary>
		/// <param name="stream">The stream.</param>
		void Save(Stream stream);

        /// <summary>
        /// Saves the specified XML writer.
        /// </summary>
        /// <param name="xmlWriter">The XML writer.</param>
        void Save(XmlWriter xmlWriter);

		/// <summary>
		/// Gets the XML string.
		/// </summary>
		string GetXmlString();

		/// <summary>
		/// Clones this layout.
		/// </summary>
		/// <returns>The new layout.</returns>
		IJanusLayout Clone();
		/// <summary>
		/// Determines whether this instance is dirty.
		/// </summary>
		/// <returns>
		/// 	<c>true</c> if this instance is dirty; otherwise, <c>false</c>.
		/// </returns>
		bool IsDirty();

		/// <summary>
		/// Gets or sets the data source.
		/// </summary>
        /// <value>The data source.</value>
		object DataSource { get; set;}

		/// <summary>
		/// Gets or sets the name of the data member of the <see cref="DataSource"/>.
		/// </summary>
		/// <value>The name of the data member.</value>
		string DataMember { get; set; }

        		/// <summary>
		/// Sets the data binding.
		/// </summary>
		/// <param name="dataSource">The data source.</param>
		/// <param name="dataMember">The data member of <see cref="DataSource"/>.</param>
		void SetDataBinding(object dataSource, string dataMember);

        /// <summary>
        /// Gets the layout references.
        /// </summary>
        /// <value>The layout references.</value>
        JanusLayoutReferenceCollection LayoutReferences {get;}
		
	}
}
